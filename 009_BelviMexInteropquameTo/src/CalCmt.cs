/*
 * Lets C# code create a CalCmtClass COM object by writing new CalCmt().
 */
using System;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    [ComImport, CoClass(typeof(CalCmtClass)), Guid("91017FE0-5CD8-4905-A0E1-45CE590FF65B")]
    public interface CalCmt : _CalCmt
    {
    }
}
