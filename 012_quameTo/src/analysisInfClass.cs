namespace quameTo
{
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    /// <summary>
    /// Coclass wrapper for the analysis information record. Creating it with new activates the COM
    /// class whose CLSID is in Guid, and a COMException is thrown when that class is not
    /// registered. ClassInterface with value 0 means no class interface is generated. Callers reach
    /// the methods only through the implemented interfaces, so the members declared here must line
    /// up with those interfaces. Every method is extern InternalCall and is run by the COM object
    /// through its DispId. The DispIds run consecutively from 1610809370 to 1610809385. They are
    /// two higher than in the alarm rule and options classes, so these declarations cannot be
    /// copied between those files unchanged. UpdateRec and AddRec take another AnalysisInf as an
    /// interface pointer, which lets records be copied between instances without a Database. The
    /// Options arguments are Optional and may be omitted by callers that support optional COM
    /// parameters.
    /// </summary>
    [ComImport()]
    [TypeLibType(((short)(2)))]
    [Guid("D7D37FA8-2CC8-4304-A725-9828C5D00AE3")]
    [ClassInterface(((short)(0)))]
    public class AnalysisInfClass : _AnalysisInf, AnalysisInf
    {
        
        // NOTE: If this class is updated, please update the interface 'AnalysisInf' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        public virtual extern void Clear();

        // NOTE: If this class is updated, please update the interface 'AnalysisInf' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);

        // NOTE: If this class is updated, please update the interface 'AnalysisInf' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        public virtual extern bool Add([MarshalAs(UnmanagedType.Interface)] [In()] Database DB, [In()] [Optional()] DatabaseAddConstants Options);

        // NOTE: If this class is updated, please update the interface 'AnalysisInf' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface)] [In()] Database DB, [In()] [Optional()] DatabaseAddConstants Options);

        // NOTE: If this class is updated, please update the interface 'AnalysisInf' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface)] [In()] Database DB);

        // NOTE: If this class is updated, please update the interface 'AnalysisInf' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface)] [In()] Database DB);

        // NOTE: If this class is updated, please update the interface 'AnalysisInf' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)] [In()] Database DB);

        // NOTE: If this class is updated, please update the interface 'AnalysisInf' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface)] [In()] Database DB, [In()] [Optional()] int Options);

        // NOTE: If this class is updated, please update the interface 'AnalysisInf' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface)] [In()] Database DB, [MarshalAs(UnmanagedType.IDispatch)] [In()] object ListToFill);

        // NOTE: If this class is updated, please update the interface 'AnalysisInf' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface)] [In()] AnalysisInf Value);

        // NOTE: If this class is updated, please update the interface 'AnalysisInf' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface)] [In()] AnalysisInf Value);

        // NOTE: If this class is updated, please update the interface 'AnalysisInf' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        public virtual extern bool GotoRec([In()] int Index);

        // NOTE: If this class is updated, please update the interface 'AnalysisInf' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        public virtual extern bool FirstRec();

        // NOTE: If this class is updated, please update the interface 'AnalysisInf' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        public virtual extern bool NextRec();

        // NOTE: If this class is updated, please update the interface 'AnalysisInf' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        public virtual extern bool PrevRec();

        // NOTE: If this class is updated, please update the interface 'AnalysisInf' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        public virtual extern bool LastRec();
    }
}
