/*
 * Binds the name and id lookup object to its COM class. Each extern InternalCall member is
 * forwarded to the server, so every lookup and addition happens there.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// TypeLibType 11 combines TypeLibTypeFlags FAppObject, FCanCreate and FPreDeclId.
    /// ClassInterface 0 means no class interface is generated.
    /// </summary>
    [ComImport, TypeLibType((short)11), ClassInterface((short)0), Guid("53408185-44B8-4C11-A3B7-E527771AD0B9")]
    public class BufferClass : _Buffer, Buffer
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809346)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809347)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string Name([In] int Id);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809348)]
        [return: MarshalAs(UnmanagedType.I4)]
        public virtual extern int ExtID([In] int Id);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809349)]
        [return: MarshalAs(UnmanagedType.I4)]
        public virtual extern int Id([In, MarshalAs(UnmanagedType.BStr)] string Name, [In, Optional] int ExtID);
        /// <summary>
        /// Id is a by-ref [In, Out] parameter, so the server can write an id back into the caller's
        /// variable alongside the bool result.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809350)]
        public virtual extern bool IDExists([In, MarshalAs(UnmanagedType.BStr)] string Name, [In, Optional] int ExtID, [In, Out, Optional] ref int Id);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809351)]
        public virtual extern void AddItem([In, MarshalAs(UnmanagedType.BStr)] string Name, [In] int Id, [In, Optional] int ExtID);
    }
}
