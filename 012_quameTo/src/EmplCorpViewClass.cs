/*
 * Declares the managed wrapper for a creatable COM coclass identified by the Guid below, with
 * every method forwarded to that COM object at run time. Unlike DselTsgpClass it declares no Add,
 * AddBuffer, Edit, Delete or DeleteBuffer. Through this type a caller can therefore clear, set
 * flags, find, fill a list, pass EmplCorpView records to UpdateRec and AddRec, and move between
 * records.
 */
namespace quameTo {
    using System;
    using System.Runtime.InteropServices;
    using global::System.Runtime.CompilerServices;
    
    
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("2DBF8225-228B-4CC8-9417-16B4C7910E48")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    public class EmplCorpViewClass : _EmplCorpView, EmplCorpView {
        
        /// <summary>
        /// The DispIds here start at 1610809378. They need to be unique only within this class's
        /// own dispatch interface, so reusing numbers that DselTsgpClass also uses causes no clash.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809378)]
        public virtual extern void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809379)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809380)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        /// <summary>
        /// The list target crosses as IDispatch rather than as a typed interface, so any object
        /// with a dispatch interface is accepted.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809381)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809382)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplCorpView Value);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809383)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplCorpView Value);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809384)]
        public virtual extern bool GotoRec([In()] int Index);
        
        /// <summary>
        /// These navigation calls take no arguments, so the record they act on is state kept inside
        /// the COM object behind this instance.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809385)]
        public virtual extern bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809386)]
        public virtual extern bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809387)]
        public virtual extern bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809388)]
        public virtual extern bool LastRec();
    }
}
