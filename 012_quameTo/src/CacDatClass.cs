/*
 * Wraps a COM class through the runtime. new CacDatClass() creates the object whose CLSID is the
 * Guid attribute, and each extern method is implemented by the runtime as a call into that object.
 * The members mirror AreaInfClass in name, order and DispId, and differ only in taking CacDat for
 * UpdateRec and AddRec. Database-based calls pass an interface pointer and return a bool, while
 * GotoRec and the navigation-named methods need no Database.
 */
namespace quameTo
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    /// <summary>
    /// TypeLibType 2 stands for TypeLibTypeFlags.FCanCreate. With ClassInterfaceType.None, the
    /// runtime exposes no class interface, only _CacDat and CacDat.
    /// </summary>
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.GuidAttribute("440E264A-7C14-41CF-A752-7684AA8A7E25")]
    [ComImport()]
    public class CacDatClass :
        _CacDat,
        CacDat
    {
        
        /// <summary>
        /// InternalCall with MethodCodeType.Runtime means these methods have no managed body, and
        /// the runtime supplies a COM call for each one.
        /// </summary>
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Clear();
        
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        /// Add and AddBuffer share one signature but have distinct DispIds, so they are separate
        /// calls on the COM object. Options may be omitted from C#.
        /// </summary>
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Options is an int and is sent unchecked, and leaving it out passes 0.
        /// </summary>
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] CacDat Value);
        
        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] CacDat Value);
        
        /// <summary>
        /// Index goes through unvalidated, and the bool is the call's only result.
        /// </summary>
        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool GotoRec([In()] int Index);
        
        /// <summary>
        /// FirstRec through LastRec take no arguments, so any state they depend on lives in the COM
        /// object between calls.
        /// </summary>
        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool FirstRec();
        
        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool NextRec();
        
        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool PrevRec();
        
        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool LastRec();
    }
}
