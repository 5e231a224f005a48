using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    // A yes/no value stored in an integer field (EmplXtr.Var1). The values are this
    // declaration's own; no copy of the type library holds this enum.
    public enum YesNoConstants
    {
        No = 0,
        Yes = 1
    }
}
