namespace quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// The Guid must match the interface ID in the type library. If it changes, QueryInterface on
    /// the COM object fails and every call through this interface throws.
    /// </summary>
    [Guid("81E4B50F-F1BF-40D5-8790-00058ECFBAE6")]
    [TypeLibType(4304)]
    [ComImport()]
    public interface _EmplInf
    {
        /// <summary>
        /// The dispatch IDs run one apart in declaration order. They must equal the library's own
        /// values because late-bound callers use them; do not copy them from a sibling interface.
        /// </summary>
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        /// <summary>
        /// Options is marked Optional without a default value. A C# caller that omits it passes the
        /// enum's zero value, not whatever default the library declares.
        /// </summary>
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplInf Value);
        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplInf Value);
        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        [DispId(1610809386)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        [DispId(1610809387)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }

    /// <summary>
    /// Same layout as _EmplInf with dispatch IDs starting ten lower. Keep member order and IDs in
    /// step with this interface's own type-library entry.
    /// </summary>
    [Guid("29E3F0C1-3662-4E41-9E55-D88BFD809F27")]
    [TypeLibType(4304)]
    [ComImport()]
    public interface _EmplPch
    {
        /// <summary>
        /// Dispatch IDs here reuse numbers that _EmplInf assigns to different members, for example
        /// 1610809372 is Clear here but AddRec there. An ID is only meaningful within its own
        /// interface.
        /// </summary>
        [DispId(1610809362)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        [DispId(1610809363)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        [DispId(1610809364)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        [DispId(1610809365)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        [DispId(1610809366)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809367)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplPch Value);
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplPch Value);
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }

    /// <summary>
    /// _EmplSec and _EmplXtr use identical dispatch IDs for the same members. They still have
    /// separate Guids, so neither can stand in for the other.
    /// </summary>
    [Guid("A5CEA6C8-AE69-4FE5-A337-8A4D521B981F")]
    [TypeLibType(4304)]
    [ComImport()]
    public interface _EmplSec
    {
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplSec Value);
        [DispId(1610809386)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplSec Value);
        [DispId(1610809387)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        [DispId(1610809388)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        [DispId(1610809389)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        [DispId(1610809390)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        [DispId(1610809391)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }

    [Guid("1814F710-AEC9-4FB4-8248-28E5388752C6")]
    [TypeLibType(4304)]
    [ComImport()]
    public interface _EmplXtr
    {
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplXtr Value);
        [DispId(1610809386)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplXtr Value);
        [DispId(1610809387)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        [DispId(1610809388)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        [DispId(1610809389)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        [DispId(1610809390)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        [DispId(1610809391)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }

    /// <summary>
    /// The event-comment interface follows the same member order. Its dispatch IDs begin at
    /// 1610809364, so adding a member anywhere but the end would renumber the rest.
    /// </summary>
    [Guid("7931B64A-B9F8-437F-B797-1BDEBAD6180F")]
    [TypeLibType(4304)]
    [ComImport()]
    public interface _EvntCmt
    {
        [DispId(1610809364)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        [DispId(1610809365)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        [DispId(1610809366)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        [DispId(1610809367)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] EvntCmt Value);
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] EvntCmt Value);
        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
}
