/*
 * Wraps a COM-creatable class whose every member is extern InternalCall, so the runtime forwards
 * each call to the unmanaged implementation registered under the Guid below. Data goes out through
 * Database and JobOpPrcs interface pointers, and results come back as bool or void. No state is
 * kept on the managed side.
 */
namespace quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// With ComImport and this Guid, constructing JobOpPrcsClass creates the registered COM object.
    /// FCanCreate marks it as creatable. ClassInterfaceType.None leaves _JobOpPrcs and JobOpPrcs as
    /// the only ways to reach the members.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), Guid("B925D695-EF8A-462F-BDF9-1F2490D037CC"), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport]
    public class JobOpPrcsClass : _JobOpPrcs, JobOpPrcs
    {
        /// <summary>
        /// These DispIds are the same values JobOpLotClass uses. That works because each id is
        /// looked up only within its own interface, but each one must still equal the type
        /// library's entry for this member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030014)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// The Optional attribute lets callers omit Options. The In attribute marks both arguments
        /// as one-way into the server.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill is typed as object but marshalled as IDispatch, so whatever is passed must be
        /// exposable through a dispatch interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Value is passed as a JobOpPrcs interface pointer, so any object implementing that
        /// interface can be handed to the server.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] JobOpPrcs Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] JobOpPrcs Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        public virtual extern bool LastRec();
    }
}
