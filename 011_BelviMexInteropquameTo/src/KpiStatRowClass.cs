/*
 * Exposes a COM class to .NET code: creating KpiStatRowClass with new activates the COM object
 * registered under the Guid below. No method has a managed body, so the runtime hands every call
 * on to that object. The class declares no fields, so any state kept between calls lives in the
 * COM object. Most members take a Database interface and return bool, while Clear,
 * InitializeFlags, UpdateRec, AddRec and the five navigation calls take no database.
 */
namespace BelviMex.Interop.quameTo {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport with this Guid makes new create the COM object by that class id.
    /// ClassInterfaceType.None means no class interface is generated, so members are reached
    /// through _KpiStatRow and KpiStatRow. FCanCreate marks the class as creatable in the type
    /// library.
    /// </summary>
    [ComImport]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("C6C1A310-BAE7-40D6-9EE2-4196BD375CED")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class KpiStatRowClass : _KpiStatRow, KpiStatRow {
        /// <summary>
        /// Each member pairs an extern InternalCall declaration with a DispId. Here the ids rise by
        /// one per member, from 1610809356 for Clear to 1610809371 for LastRec, sixteen members in
        /// all.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809356)]
        public virtual extern void Clear();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809357)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Options is marked Optional, so a C# caller that leaves it out passes the enum's default
        /// value, zero. DB is marshalled as a COM interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809358)]
        public virtual extern bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809359)]
        public virtual extern bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809360)]
        public virtual extern bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809361)]
        public virtual extern bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809362)]
        public virtual extern bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Find's Options is a plain int rather than DatabaseAddConstants; if omitted, 0 is passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809363)]
        public virtual extern bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);

        /// <summary>
        /// ListToFill is marshalled as IDispatch, so the object passed must expose IDispatch to the
        /// COM side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809364)]
        public virtual extern bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// UpdateRec and AddRec take another KpiStatRow interface rather than a Database and return
        /// nothing, so a failing HRESULT can only reach the caller as an exception.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        public virtual extern void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] KpiStatRow Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        public virtual extern void AddRec([In] [MarshalAs(UnmanagedType.Interface)] KpiStatRow Value);

        /// <summary>
        /// GotoRec takes an int index and, like FirstRec, NextRec, PrevRec and LastRec, reports its
        /// outcome only as a bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        public virtual extern bool GotoRec([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        public virtual extern bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        public virtual extern bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        public virtual extern bool PrevRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        public virtual extern bool LastRec();
    }
}
