/*
 * Wraps a creatable COM class with the same record methods as EvntInfClass and no declared
 * properties. The runtime forwards each call to the COM object named by the class GUID. Unlike the
 * other classes in these files, it is in namespace quameTo rather than BelviMex.Interop.quameTo.
 * Callers in BelviMex.Interop.quameTo therefore need a using directive or the full name to reach
 * it.
 */
namespace quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ClassInterfaceType.None exposes these members only through _GageInf and GageInf.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    [Guid("BF00FAFD-6E7F-402A-835F-5E19F7F321C5")]
    [ClassInterface(ClassInterfaceType.None)]
    public class GageInfClass : _GageInf, GageInf {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809402)]
        public virtual extern void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809403)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        
        /// <summary>
        /// An omitted Options reaches the COM object as 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809404)]
        public virtual extern bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809405)]
        public virtual extern bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809406)]
        public virtual extern bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809407)]
        public virtual extern bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809408)]
        public virtual extern bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Options is an int, and it is 0 when the caller omits it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809409)]
        public virtual extern bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809410)]
        public virtual extern bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Value may be any GageInf, including another GageInfClass.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809411)]
        public virtual extern void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] GageInf Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809412)]
        public virtual extern void AddRec([In] [MarshalAs(UnmanagedType.Interface)] GageInf Value);
        
        /// <summary>
        /// The DispIds here run from 1610809402 to 1610809417 and must match the COM type for
        /// late-bound calls. Each COM type numbers its own members, so equal DispIds in other
        /// classes do not collide.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809413)]
        public virtual extern bool GotoRec([In] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809414)]
        public virtual extern bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809415)]
        public virtual extern bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809416)]
        public virtual extern bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809417)]
        public virtual extern bool LastRec();
    }
}
