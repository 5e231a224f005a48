/*
 * Lets .NET code create a COM class with new and call its methods. Each method is extern with
 * InternalCall, so the runtime forwards the call to the COM object and no managed body runs. With
 * no fields declared, all state stays in the COM object between calls.
 */
namespace quameTo
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;


    /// <summary>
    /// The Guid is the class id used to activate the COM object; ClassInterfaceType.None exposes it
    /// only through the two implemented interfaces.
    /// </summary>
    [ComImport, Guid("8A2947BE-41DE-45F6-82A9-6E5F0E3A57B9"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class SmplReqActSrClass : _SmplReqActSr, SmplReqActSr
    {
        /// <summary>
        /// Ids here run 0x6002001c to 0x6002002b, sixteen values for sixteen methods, in an order
        /// unrelated to declaration order; they differ from class to class, since Clear is
        /// 0x60020024 in SmplReqClass.
        /// </summary>
        [DispId(0x6002001c), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [DispId(0x60020021), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x60020024), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        [DispId(0x60020028), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [DispId(0x6002001d), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x60020025), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface), In] SmplReqActSr Value);
        [DispId(0x6002001e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x6002001f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x6002002b), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
        [DispId(0x60020026), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface), In] SmplReqActSr Value);
        [DispId(0x60020020), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x60020027), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        [DispId(0x60020023), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);
        [DispId(0x6002002a), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [DispId(0x60020022), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x60020029), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
    }
}
