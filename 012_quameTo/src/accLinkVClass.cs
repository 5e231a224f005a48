namespace quameTo
{
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    /// <summary>
    /// Coclass wrapper for the COM record object. Because of ComImport, creating this class with
    /// new asks COM for the object whose CLSID is given in Guid. If that class is not registered on
    /// the machine, creation throws a COMException. The class has no managed bodies: each extern
    /// InternalCall method is forwarded by the runtime to the COM object. So the Guid and each
    /// DispId must match the registered type library exactly. This type exposes no Add, Edit or
    /// Delete calls. Records are written only through UpdateRec and AddRec, which take another
    /// AccLinkV. The DispIds here run from 1610809382 to 1610809392, offset from the other record
    /// classes. Copying members from a sibling class without renumbering would bind the calls to
    /// the wrong methods.
    /// </summary>
    [ComImport()]
    [TypeLibType(((short)(2)))]
    [Guid("E0C9EBB1-E52E-4579-A199-078C02B02326")]
    [ClassInterface(((short)(0)))]
    public class AccLinkVClass : _AccLinkV, AccLinkV
    {
        
        // NOTE: If this class is updated, please update the interface 'AccLinkV' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        public virtual extern void Clear();

        // NOTE: If this class is updated, please update the interface 'AccLinkV' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);

        // NOTE: If this class is updated, please update the interface 'AccLinkV' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface)] [In()] Database DB, [In()] [Optional()] int Options);

        // NOTE: If this class is updated, please update the interface 'AccLinkV' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface)] [In()] Database DB, [MarshalAs(UnmanagedType.IDispatch)] [In()] object ListToFill);

        // NOTE: If this class is updated, please update the interface 'AccLinkV' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809386)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface)] [In()] AccLinkV Value);

        // NOTE: If this class is updated, please update the interface 'AccLinkV' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809387)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface)] [In()] AccLinkV Value);

        // NOTE: If this class is updated, please update the interface 'AccLinkV' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809388)]
        public virtual extern bool GotoRec([In()] int Index);

        // NOTE: If this class is updated, please update the interface 'AccLinkV' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809389)]
        public virtual extern bool FirstRec();

        // NOTE: If this class is updated, please update the interface 'AccLinkV' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809390)]
        public virtual extern bool NextRec();

        // NOTE: If this class is updated, please update the interface 'AccLinkV' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809391)]
        public virtual extern bool PrevRec();

        // NOTE: If this class is updated, please update the interface 'AccLinkV' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809392)]
        public virtual extern bool LastRec();
    }
}
