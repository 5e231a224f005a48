/*
 * Lets C# code create a BufferClass COM object by writing new Buffer().
 */
using System;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    [ComImport, CoClass(typeof(BufferClass)), Guid("D148CFD1-61A3-481C-9D15-CE3217EA5FB1")]
    public interface Buffer : _Buffer
    {
    }
}
