/*
 * Declares a COM-creatable class backed entirely by an unmanaged server. Each method is extern
 * InternalCall, so the runtime routes the call through COM instead of running managed code.
 * Callers use the _KeyChrCat and KeyChrCat interfaces, passing a Database interface pointer to the
 * methods that need one. UpdateRec and AddRec take another KeyChrCat.
 */
namespace quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid identifies the registered COM class that new KeyChrCatClass() instantiates through
    /// ComImport. ClassInterfaceType.None means the members are reachable only via the two
    /// implemented interfaces.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), Guid("0F27B18F-6A3F-44CB-A31F-180AFFAF3F0C"), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport]
    public class KeyChrCatClass : _KeyChrCat, KeyChrCat
    {
        /// <summary>
        /// DispIds in this class run from 0x60030018 for Clear to 0x60030027 for LastRec, one per
        /// member in declaration order. Late-bound callers invoke by these numbers, so they must
        /// match the type library exactly.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options carries the Optional attribute so it may be omitted. DB must be a COM Database
        /// object, since it is marshalled as an interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// The list argument is sent as an IDispatch pointer, so it must be an object that can be
        /// exposed through IDispatch.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Value crosses as a KeyChrCat interface pointer; the marshaller accepts any
        /// implementation of that interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] KeyChrCat Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] KeyChrCat Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030026)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030027)]
        public virtual extern bool LastRec();
    }
}
