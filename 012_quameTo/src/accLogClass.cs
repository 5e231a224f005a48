namespace quameTo
{
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    /// <summary>
    /// Coclass wrapper for the access log record. ComImport makes new create the COM object by the
    /// CLSID in Guid, and creation throws a COMException if that class is not registered. Each
    /// extern InternalCall method is dispatched to that object, so the members must keep the same
    /// signatures, marshaling attributes and DispIds as the type library. These classes set no
    /// public DispId by default. The DispIds run consecutively from 1610809366 to 1610809381.
    /// Inserting, removing or reordering a member without matching the library would make calls
    /// reach a different method or fail. The Options parameters are marked Optional, so a COM-aware
    /// caller may omit them and the object receives its default. Add and AddBuffer, and Delete and
    /// DeleteBuffer, are separate entries with their own DispIds; one cannot stand in for the
    /// other. Each Database argument is marshaled as an interface pointer and passed straight
    /// through.
    /// </summary>
    [ComImport()]
    [TypeLibType(((short)(2)))]
    [Guid("CA270388-7360-4C2E-ACAD-BCEB24626347")]
    [ClassInterface(((short)(0)))]
    public class AccLogClass : _AccLog, AccLog
    {
        
        // NOTE: If this class is updated, please update the interface 'AccLog' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        public virtual extern void Clear();

        // NOTE: If this class is updated, please update the interface 'AccLog' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);

        // NOTE: If this class is updated, please update the interface 'AccLog' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        public virtual extern bool Add([MarshalAs(UnmanagedType.Interface)] [In()] Database DB, [In()] [Optional()] DatabaseAddConstants Options);

        // NOTE: If this class is updated, please update the interface 'AccLog' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface)] [In()] Database DB, [In()] [Optional()] DatabaseAddConstants Options);

        // NOTE: If this class is updated, please update the interface 'AccLog' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface)] [In()] Database DB);

        // NOTE: If this class is updated, please update the interface 'AccLog' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface)] [In()] Database DB);

        // NOTE: If this class is updated, please update the interface 'AccLog' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)] [In()] Database DB);

        // NOTE: If this class is updated, please update the interface 'AccLog' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface)] [In()] Database DB, [In()] [Optional()] int Options);

        // NOTE: If this class is updated, please update the interface 'AccLog' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface)] [In()] Database DB, [MarshalAs(UnmanagedType.IDispatch)] [In()] object ListToFill);

        // NOTE: If this class is updated, please update the interface 'AccLog' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface)] [In()] AccLog Value);

        // NOTE: If this class is updated, please update the interface 'AccLog' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface)] [In()] AccLog Value);

        // NOTE: If this class is updated, please update the interface 'AccLog' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern bool GotoRec([In()] int Index);

        // NOTE: If this class is updated, please update the interface 'AccLog' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern bool FirstRec();

        // NOTE: If this class is updated, please update the interface 'AccLog' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern bool NextRec();

        // NOTE: If this class is updated, please update the interface 'AccLog' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        public virtual extern bool PrevRec();

        // NOTE: If this class is updated, please update the interface 'AccLog' as well.
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        public virtual extern bool LastRec();
    }
}
