/*
 * Declares a creatable COM coclass wrapper: new LotAcSumClass() creates the object whose CLSID is
 * the Guid. Each extern method dispatches to that object through _LotAcSum or LotAcSum. Every
 * result therefore comes from the native component, and any state that calls share is kept there
 * and not in this class.
 */
using System;
using System.Runtime.InteropServices;

namespace quameTo
{
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    [Guid("61598F7D-57BA-4823-8BAA-574FCA67926F")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class LotAcSumClass : _LotAcSum, LotAcSum
    {
        /// <summary>
        /// Clear and InitializeFlags return nothing. InitializeFlags passes its SQLFlagConstants
        /// value in by value only.
        /// </summary>
        [DispId(1610809370)]
        public virtual extern void Clear();

        [DispId(1610809371)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        [DispId(1610809372)]
        public virtual extern bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] [In] DatabaseAddConstants Options);

        [DispId(1610809373)]
        public virtual extern bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] [In] DatabaseAddConstants Options);

        [DispId(1610809374)]
        public virtual extern bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809375)]
        public virtual extern bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809376)]
        public virtual extern bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Find's Options is a plain int rather than DatabaseAddConstants. It is marked optional,
        /// so callers may omit it.
        /// </summary>
        [DispId(1610809377)]
        public virtual extern bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] [In] int Options);

        [DispId(1610809378)]
        public virtual extern bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [DispId(1610809379)]
        public virtual extern void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] LotAcSum Value);

        [DispId(1610809380)]
        public virtual extern void AddRec([In] [MarshalAs(UnmanagedType.Interface)] LotAcSum Value);

        [DispId(1610809381)]
        public virtual extern bool GotoRec([In] int Index);

        /// <summary>
        /// FirstRec through LastRec take no arguments, so any position they act on is state kept
        /// inside the native object between calls.
        /// </summary>
        [DispId(1610809382)]
        public virtual extern bool FirstRec();

        [DispId(1610809383)]
        public virtual extern bool NextRec();

        [DispId(1610809384)]
        public virtual extern bool PrevRec();

        [DispId(1610809385)]
        public virtual extern bool LastRec();
    }
}
