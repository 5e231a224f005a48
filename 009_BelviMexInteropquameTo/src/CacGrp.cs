/*
 * Lets C# code create a CacGrpClass COM object by writing new CacGrp().
 */
using System;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    [ComImport, CoClass(typeof(CacGrpClass)), Guid("C374C570-6B1A-4B39-AC47-6C1DE43E1A7D")]
    public interface CacGrp : _CacGrp
    {
    }
}
