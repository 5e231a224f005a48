using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    // The kinds of extra employee rows (EmplXtr.Typ) that the security writer stores: the
    // language (Str1) and the temporary access timeout (Var1 Yes/No, Var2 seconds since 1970).
    // The values are this declaration's own; no copy of the type library holds this enum.
    public enum EmplXtrTypeConstants
    {
        eptLanguage = 1,
        eptAccessTimeout = 2
    }
}
