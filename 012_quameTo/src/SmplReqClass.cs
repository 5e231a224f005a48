/*
 * Exposes a creatable COM class to .NET: new activates it by the Guid, and every method is an
 * extern InternalCall that the runtime routes to the COM object. Behaviour and state therefore
 * live entirely outside managed code. Callers pass a Database interface pointer to the methods
 * that need one.
 */
namespace quameTo
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;


    /// <summary>
    /// ClassInterfaceType.None gives no generated class interface, so members are reached through
    /// _SmplReq and SmplReq.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("23213B63-2B75-4A6B-BA8D-DE81A2E9B643"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class SmplReqClass : _SmplReq, SmplReq
    {
        /// <summary>
        /// Ids span 0x60020024 to 0x60020033, one for each of the sixteen methods; LastRec,
        /// declared last, holds the highest, 0x60020033.
        /// </summary>
        [DispId(0x60020024), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [DispId(0x60020029), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x6002002c), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        [DispId(0x60020030), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [DispId(0x60020025), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x6002002d), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface), In] SmplReq Value);
        [DispId(0x60020026), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x60020027), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x60020028), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x6002002e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface), In] SmplReq Value);
        [DispId(0x6002002f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        [DispId(0x6002002b), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);
        [DispId(0x60020032), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [DispId(0x6002002a), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x60020031), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        [DispId(0x60020033), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }
}
