/*
 * Lets .NET code create and call the COM class with the Guid below. Each extern method forwards to
 * that object, which holds all state. It has eleven members, and unlike the other classes here it
 * declares no Add, AddBuffer, Edit, Delete or DeleteBuffer, so only Find and FillList take a
 * Database.
 */
namespace BelviMex.Interop.quameTo {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport plus Guid binds new to the COM class id. No class interface is generated, so calls
    /// go through _KpiStatView and KpiStatView.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("4D72D9FD-46B1-4269-998E-8CA23C6F91CC")]
    public class KpiStatViewClass : _KpiStatView, KpiStatView {
        /// <summary>
        /// DispIds run from 1610809368 for Clear to 1610809378 for LastRec, one per member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        public virtual extern void Clear();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// When Options is omitted, the Optional attribute makes C# pass 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        public virtual extern bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);

        /// <summary>
        /// The list argument must be an IDispatch-capable object, since it is marshalled as
        /// IDispatch.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        public virtual extern bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// Takes a KpiStatView interface rather than a Database. A failing HRESULT reaches the
        /// caller as an exception because there is no return value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        public virtual extern void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] KpiStatView Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern void AddRec([In] [MarshalAs(UnmanagedType.Interface)] KpiStatView Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern bool GotoRec([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern bool PrevRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern bool LastRec();
    }
}
