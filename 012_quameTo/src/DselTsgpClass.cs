/*
 * Declares the runtime-callable wrapper for a COM coclass whose CLSID is the Guid below, so new
 * DselTsgpClass() makes COM create that object and every method call is passed through to it. No
 * member has a managed body, so record changes, lookups and navigation all run inside the
 * registered COM component. Most calls hand it a Database interface to work against, and UpdateRec
 * and AddRec exchange whole DselTsgp records with it.
 */
namespace quameTo {
    using System;
    using System.Runtime.InteropServices;
    using global::System.Runtime.CompilerServices;
    
    
    /// <summary>
    /// ClassInterfaceType.None generates no class interface, so callers reach the members only
    /// through _DselTsgp and DselTsgp. ComImport with FCanCreate makes the type constructible, and
    /// construction throws a COMException when the CLSID is not registered.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("97C3B75A-DC10-47FE-BC20-DEDBB2D45060")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    public class DselTsgpClass : _DselTsgp, DselTsgp {
        
        /// <summary>
        /// InternalCall with MethodCodeType.Runtime lets the runtime route the call to the COM
        /// object. The DispId is what late-bound IDispatch callers use, and here the ids run
        /// consecutively from Clear up to LastRec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809364)]
        public virtual extern void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809365)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809366)]
        public virtual extern bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809367)]
        public virtual extern bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809368)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809369)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809370)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Options is a plain int here, not DatabaseAddConstants, so no enum type limits the value
        /// that reaches the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809371)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        /// <summary>
        /// ListToFill is typed object but marshaled as IDispatch, so it can be any object that
        /// exposes a dispatch interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809372)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// UpdateRec and AddRec return nothing, so a failing HRESULT from the COM side surfaces
        /// only as an exception. The argument is another DselTsgp record, passed by interface
        /// pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809373)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] DselTsgp Value);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809374)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] DselTsgp Value);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809375)]
        public virtual extern bool GotoRec([In()] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809376)]
        public virtual extern bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809377)]
        public virtual extern bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809378)]
        public virtual extern bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809379)]
        public virtual extern bool LastRec();
    }
}
