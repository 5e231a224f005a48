namespace quameTo
{
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    /// <summary>
    /// Coclass wrapper for the analysis options record. ComImport makes new create the COM object
    /// for the CLSID in Guid, and a COMException is thrown if that class is not registered. None of
    /// the extern InternalCall methods has a managed body: each call goes to the COM object by its
    /// DispId. The Guid, the member signatures, the In and MarshalAs attributes and the DispIds,
    /// 1610809368 to 1610809383, must all match the registered type library. The interface
    /// AnalysisOpt has to change together with this class. The DispIds are the same as in
    /// AlrRuleClass, but they belong to a different interface, so a value cannot be taken as naming
    /// the same method across the two. GotoRec takes an int Index; any range check happens inside
    /// the COM object, and the bool result reports whether the move succeeded. The Database
    /// arguments are passed as interface pointers and not copied.
    /// </summary>
    [ComImport()]
    [TypeLibType(((short)(2)))]
    [Guid("A8E36A93-6DCD-4010-A0F5-ACECF4D66E20")]
    [ClassInterface(((short)(0)))]
    public class AnalysisOptClass : _AnalysisOpt, AnalysisOpt
    {
        
        // NOTE: If this class is updated, please update the interface 'AnalysisOpt' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        public virtual extern void Clear();

        // NOTE: If this class is updated, please update the interface 'AnalysisOpt' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);

        // NOTE: If this class is updated, please update the interface 'AnalysisOpt' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        public virtual extern bool Add([MarshalAs(UnmanagedType.Interface)] [In()] Database DB, [In()] [Optional()] DatabaseAddConstants Options);

        // NOTE: If this class is updated, please update the interface 'AnalysisOpt' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface)] [In()] Database DB, [In()] [Optional()] DatabaseAddConstants Options);

        // NOTE: If this class is updated, please update the interface 'AnalysisOpt' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface)] [In()] Database DB);

        // NOTE: If this class is updated, please update the interface 'AnalysisOpt' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface)] [In()] Database DB);

        // NOTE: If this class is updated, please update the interface 'AnalysisOpt' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)] [In()] Database DB);

        // NOTE: If this class is updated, please update the interface 'AnalysisOpt' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface)] [In()] Database DB, [In()] [Optional()] int Options);

        // NOTE: If this class is updated, please update the interface 'AnalysisOpt' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface)] [In()] Database DB, [MarshalAs(UnmanagedType.IDispatch)] [In()] object ListToFill);

        // NOTE: If this class is updated, please update the interface 'AnalysisOpt' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface)] [In()] AnalysisOpt Value);

        // NOTE: If this class is updated, please update the interface 'AnalysisOpt' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface)] [In()] AnalysisOpt Value);

        // NOTE: If this class is updated, please update the interface 'AnalysisOpt' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern bool GotoRec([In()] int Index);

        // NOTE: If this class is updated, please update the interface 'AnalysisOpt' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        public virtual extern bool FirstRec();

        // NOTE: If this class is updated, please update the interface 'AnalysisOpt' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        public virtual extern bool NextRec();

        // NOTE: If this class is updated, please update the interface 'AnalysisOpt' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        public virtual extern bool PrevRec();

        // NOTE: If this class is updated, please update the interface 'AnalysisOpt' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        public virtual extern bool LastRec();
    }
}
