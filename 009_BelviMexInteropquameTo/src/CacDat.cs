/*
 * Lets C# code create a CacDatClass COM object by writing new CacDat().
 */
using System;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    [ComImport, CoClass(typeof(CacDatClass)), Guid("6E6F080D-DF22-49DD-A221-E281FA7CB0A5")]
    public interface CacDat : _CacDat
    {
    }
}
