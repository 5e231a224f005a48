/*
 * Wraps a creatable COM coclass identified by the Guid attribute. Creating a LngTypClass creates
 * the native object, and each extern method forwards to it, so results and any record state live
 * there and not in managed fields. The sixteen members match LngDatClass one for one. The
 * differences are that UpdateRec and AddRec take an LngTyp and that the dispatch identifiers start
 * from a different value.
 */
using System;
using System.Runtime.InteropServices;

namespace quameTo
{
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport]
    [Guid("B52B7307-B135-4F88-B2FB-21627718FF74")]
    public class LngTypClass : _LngTyp, LngTyp
    {
        /// <summary>
        /// Dispatch identifiers rise by one per member in declaration order. Late-bound callers
        /// reach members by these numbers through IDispatch, so they must stay equal to the
        /// component's own values.
        /// </summary>
        [DispId(1610809366)]
        public virtual extern void Clear();

        [DispId(1610809367)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        [DispId(1610809368)]
        public virtual extern bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] [In] DatabaseAddConstants Options);

        [DispId(1610809369)]
        public virtual extern bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] [In] DatabaseAddConstants Options);

        [DispId(1610809370)]
        public virtual extern bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809371)]
        public virtual extern bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809372)]
        public virtual extern bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809373)]
        public virtual extern bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] [In] int Options);

        /// <summary>
        /// ListToFill is marshalled as an IDispatch pointer, so the argument must be an object that
        /// exposes IDispatch. DB is passed as an interface pointer.
        /// </summary>
        [DispId(1610809374)]
        public virtual extern bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [DispId(1610809375)]
        public virtual extern void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] LngTyp Value);

        [DispId(1610809376)]
        public virtual extern void AddRec([In] [MarshalAs(UnmanagedType.Interface)] LngTyp Value);

        [DispId(1610809377)]
        public virtual extern bool GotoRec([In] int Index);

        [DispId(1610809378)]
        public virtual extern bool FirstRec();

        [DispId(1610809379)]
        public virtual extern bool NextRec();

        [DispId(1610809380)]
        public virtual extern bool PrevRec();

        [DispId(1610809381)]
        public virtual extern bool LastRec();
    }
}
