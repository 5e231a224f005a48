/*
 * Lets C# code create an AreaInfClass COM object by writing new AreaInf().
 */
using System;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    [ComImport, CoClass(typeof(AreaInfClass)), Guid("54E5EF5F-D6C8-4B8F-AA0E-FA9B6ED236B7")]
    public interface AreaInf : _AreaInf
    {
    }
}
