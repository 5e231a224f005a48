/*
 * Wraps a creatable COM class with a narrower set of extern calls than the other record classes in
 * this namespace. It declares Find and FillList but no Add, AddBuffer, Edit, Delete or
 * DeleteBuffer, and no properties. The runtime forwards every call to the COM object created from
 * the class GUID.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// With ClassInterfaceType.None, late-bound clients see only the members of _EvntExtCorp and
    /// EvntExtCorp.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    [Guid("7A7AB549-CDC8-4888-AC71-99069F1F58F0")]
    [ClassInterface(ClassInterfaceType.None)]
    public class EvntExtCorpClass : _EvntExtCorp, EvntExtCorp {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809404)]
        public virtual extern void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809405)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        
        /// <summary>
        /// Omitting Options passes 0. DB is sent as a COM interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809406)]
        public virtual extern bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809407)]
        public virtual extern bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Value must implement EvntExtCorp, so an instance of this class can be passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809408)]
        public virtual extern void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] EvntExtCorp Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809409)]
        public virtual extern void AddRec([In] [MarshalAs(UnmanagedType.Interface)] EvntExtCorp Value);
        
        /// <summary>
        /// The DispIds continue the run that starts at 1610809404 for Clear, and they must stay
        /// aligned with the COM type for late binding.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809410)]
        public virtual extern bool GotoRec([In] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809411)]
        public virtual extern bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809412)]
        public virtual extern bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809413)]
        public virtual extern bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809414)]
        public virtual extern bool LastRec();
    }
}
