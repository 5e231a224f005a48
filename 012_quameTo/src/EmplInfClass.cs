/*
 * Wraps a creatable COM coclass, identified by the Guid below, as a managed class whose extern
 * members the runtime forwards to the COM object. It offers the same set of operations as
 * DselTsgpClass, but UpdateRec and AddRec take EmplInf records. Add, Edit, Delete and their Buffer
 * variants work against a caller-supplied Database interface and report their outcome as a bool.
 */
namespace quameTo {
    using System;
    using System.Runtime.InteropServices;
    using global::System.Runtime.CompilerServices;
    
    
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("E6AC1EB9-FDEF-4C1C-845C-7D9722839490")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    public class EmplInfClass : _EmplInf, EmplInf {
        
        /// <summary>
        /// Clear is the first member in this dispatch interface, and the DispIds that follow rise
        /// by one per method through LastRec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809372)]
        public virtual extern void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809373)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        /// Options carries [Optional], so callers may leave it out. DB crosses as a typed interface
        /// pointer, and the bool is whatever the COM method returned.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809374)]
        public virtual extern bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        /// <summary>
        /// AddBuffer has the same signature as Add. How the two differ is decided by the COM
        /// component, not by anything declared here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809375)]
        public virtual extern bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809376)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809377)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809378)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Find's Options is an int rather than DatabaseAddConstants, so no enum limits it on the
        /// managed side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809379)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809380)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809381)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplInf Value);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809382)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplInf Value);
        
        /// <summary>
        /// Index is passed through unchanged. Its base and how out-of-range values are handled are
        /// up to the COM object, which signals the result through the bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809383)]
        public virtual extern bool GotoRec([In()] int Index);
        
        /// <summary>
        /// FirstRec, NextRec, PrevRec and LastRec take no arguments, so their effect depends on
        /// state held inside the COM instance, including any earlier GotoRec or Find on it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809384)]
        public virtual extern bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809385)]
        public virtual extern bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809386)]
        public virtual extern bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809387)]
        public virtual extern bool LastRec();
    }
}
