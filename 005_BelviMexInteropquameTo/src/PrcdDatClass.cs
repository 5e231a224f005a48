/*
 * Presents a COM component to .NET: instances made with `new` are COM objects created from the
 * Guid CLSID. Each extern member is forwarded to that object by the runtime callable wrapper.
 * Managed code only sees the bool results and the by-reference interface arguments. Any record
 * state behind the members lives in the COM object.
 */
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    [ClassInterface((short)0)]
    [ComImport]
    [Guid("146ED339-BDD4-4304-BBF3-26462D5636CC")]
    [TypeLibType((short)2)]
    public class PrcdDatClass : _PrcdDat, PrcdDat
    {
        /// <summary>
        /// DispIds climb by one in declaration order. A late-bound call depends on each id staying
        /// attached to the same member, so they must not be edited when members move.
        /// </summary>
        [DispId(1610809362)]
        public virtual extern void Clear();

        [DispId(1610809363)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Options carries Optional, so a C# call may omit it and pass 0; DB is marshaled as a COM
        /// interface.
        /// </summary>
        [DispId(1610809364)]
        public virtual extern bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(1610809365)]
        public virtual extern bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(1610809366)]
        public virtual extern bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809367)]
        public virtual extern bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809368)]
        public virtual extern bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809369)]
        public virtual extern bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

        /// <summary>
        /// ListToFill is marshaled as IDispatch, so the component receives it as a late-bound
        /// object.
        /// </summary>
        [DispId(1610809370)]
        public virtual extern bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// Value must implement PrcdDat; AddRec below takes the same kind of argument.
        /// </summary>
        [DispId(1610809371)]
        public virtual extern void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] PrcdDat Value);

        [DispId(1610809372)]
        public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] PrcdDat Value);

        /// <summary>
        /// Index is sent as a 32-bit integer and the component's bool comes back unchanged.
        /// </summary>
        [DispId(1610809373)]
        public virtual extern bool GotoRec([In] int Index);

        [DispId(1610809374)]
        public virtual extern bool FirstRec();

        [DispId(1610809375)]
        public virtual extern bool NextRec();

        [DispId(1610809376)]
        public virtual extern bool PrevRec();

        [DispId(1610809377)]
        public virtual extern bool LastRec();
    }
}
