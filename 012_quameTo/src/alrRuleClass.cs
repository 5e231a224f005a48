namespace quameTo
{
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    /// <summary>
    /// Coclass wrapper for the alarm rule record. ComImport means new creates the COM object named
    /// by the CLSID in Guid. A COMException is thrown when that class is not registered. The extern
    /// InternalCall members carry no managed code: the runtime forwards every call to the COM
    /// object. The Guid, the parameter marshaling and the DispIds, 1610809368 to 1610809383,
    /// therefore have to stay identical to the registered type library. The same numbers appear in
    /// AnalysisOptClass, which is allowed because DispIds only need to be unique within one
    /// interface. Editing this class without the matching interface breaks binding for callers that
    /// use either one. FillList takes its target list as IDispatch, so any automation-capable list
    /// object can be passed. The navigation methods return bool from the COM side. Callers should
    /// test that result rather than assume the cursor moved.
    /// </summary>
    [ComImport()]
    [TypeLibType(((short)(2)))]
    [Guid("B4F75641-0EA9-4D3F-9474-45E9A26DC8BB")]
    [ClassInterface(((short)(0)))]
    public class AlrRuleClass : _AlrRule, AlrRule
    {
        
        // NOTE: If this class is updated, please update the interface 'AlrRule' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        public virtual extern void Clear();

        // NOTE: If this class is updated, please update the interface 'AlrRule' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);

        // NOTE: If this class is updated, please update the interface 'AlrRule' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        public virtual extern bool Add([MarshalAs(UnmanagedType.Interface)] [In()] Database DB, [In()] [Optional()] DatabaseAddConstants Options);

        // NOTE: If this class is updated, please update the interface 'AlrRule' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface)] [In()] Database DB, [In()] [Optional()] DatabaseAddConstants Options);

        // NOTE: If this class is updated, please update the interface 'AlrRule' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface)] [In()] Database DB);

        // NOTE: If this class is updated, please update the interface 'AlrRule' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface)] [In()] Database DB);

        // NOTE: If this class is updated, please update the interface 'AlrRule' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)] [In()] Database DB);

        // NOTE: If this class is updated, please update the interface 'AlrRule' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface)] [In()] Database DB, [In()] [Optional()] int Options);

        // NOTE: If this class is updated, please update the interface 'AlrRule' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface)] [In()] Database DB, [MarshalAs(UnmanagedType.IDispatch)] [In()] object ListToFill);

        // NOTE: If this class is updated, please update the interface 'AlrRule' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface)] [In()] AlrRule Value);

        // NOTE: If this class is updated, please update the interface 'AlrRule' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface)] [In()] AlrRule Value);

        // NOTE: If this class is updated, please update the interface 'AlrRule' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern bool GotoRec([In()] int Index);

        // NOTE: If this class is updated, please update the interface 'AlrRule' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        public virtual extern bool FirstRec();

        // NOTE: If this class is updated, please update the interface 'AlrRule' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        public virtual extern bool NextRec();

        // NOTE: If this class is updated, please update the interface 'AlrRule' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        public virtual extern bool PrevRec();

        // NOTE: If this class is updated, please update the interface 'AlrRule' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        public virtual extern bool LastRec();
    }
}
