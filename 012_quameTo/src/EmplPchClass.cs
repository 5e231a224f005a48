/*
 * This type lives in a different namespace from DselTsgpClass, so callers must import that
 * namespace to use it. It is the managed wrapper for a COM coclass named by the Guid below:
 * constructing it makes COM create the object, and every extern member is forwarded there. All the
 * logic for adding, editing, deleting, finding and navigating EmplPch records lives in that
 * component.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.InteropServices;
    using global::System.Runtime.CompilerServices;
    
    
    /// <summary>
    /// With no class interface generated, members are reachable only through _EmplPch and EmplPch.
    /// Construction throws a COMException if the CLSID is not registered.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("B58A82AA-1E1B-425B-94CD-47AFCFC6FC37")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    public class EmplPchClass : _EmplPch, EmplPch {
        
        /// <summary>
        /// The runtime supplies each InternalCall body by calling into COM. The DispId here and on
        /// each later method is the id late-bound callers use, rising by one per method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809362)]
        public virtual extern void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809363)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809364)]
        public virtual extern bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        /// <summary>
        /// AddBuffer matches Add's parameters exactly, including the optional DatabaseAddConstants.
        /// Any behavioural difference comes only from the COM side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809365)]
        public virtual extern bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809366)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809367)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// DeleteBuffer takes only DB, like Delete. Its bool result comes straight back from the
        /// COM method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809368)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809369)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809370)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// The record argument is marshaled as an EmplPch interface pointer. A void return means
        /// COM failures arrive only as exceptions.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809371)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplPch Value);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809372)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplPch Value);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809373)]
        public virtual extern bool GotoRec([In()] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809374)]
        public virtual extern bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809375)]
        public virtual extern bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809376)]
        public virtual extern bool PrevRec();
        
        /// <summary>
        /// LastRec carries the highest method DispId in this class, 1610809377.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809377)]
        public virtual extern bool LastRec();
    }
}
