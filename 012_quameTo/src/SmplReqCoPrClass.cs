/*
 * Binds a creatable COM class for .NET callers: construction activates it by its Guid. Each extern
 * InternalCall method is forwarded by the runtime to that object with no managed body. The class
 * keeps no fields, so every result depends on the COM object's own state.
 */
namespace quameTo
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;


    /// <summary>
    /// The Guid is the class id the runtime activates; with ClassInterfaceType.None, only
    /// _SmplReqCoPr and SmplReqCoPr expose the members.
    /// </summary>
    [ComImport, Guid("B343A3A6-A81F-4B2C-B854-B8153FDD708F"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class SmplReqCoPrClass : _SmplReqCoPr, SmplReqCoPr
    {
        /// <summary>
        /// Ids run 0x60020018 to 0x60020027 for the sixteen methods, the same numbering
        /// SmplReqCoPsClass and SmplReqCoPtClass use.
        /// </summary>
        [DispId(0x60020018), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [DispId(0x6002001d), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);
        /// <summary>
        /// ListToFill is marshaled as an IDispatch pointer.
        /// </summary>
        [DispId(0x60020020), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        [DispId(0x60020024), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [DispId(0x60020019), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Value is a SmplReqCoPr interface pointer, and an instance of this class qualifies.
        /// </summary>
        [DispId(0x60020021), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface), In] SmplReqCoPr Value);
        /// <summary>
        /// Options is [Optional], so omitting it in C# sends default(DatabaseAddConstants);
        /// AddBuffer follows the same rule.
        /// </summary>
        [DispId(0x6002001a), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x6002001b), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x60020027), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
        [DispId(0x60020022), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface), In] SmplReqCoPr Value);
        [DispId(0x6002001c), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        /// <summary>
        /// Index is a 32-bit int, unchecked before the call.
        /// </summary>
        [DispId(0x60020023), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        /// <summary>
        /// Options is an int here and defaults to 0 when omitted.
        /// </summary>
        [DispId(0x6002001f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);
        [DispId(0x60020026), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [DispId(0x6002001e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x60020025), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
    }
}
