/*
 * Declares a managed wrapper for the COM coclass named by the Guid. Constructing LotAcReqClass
 * creates that native object, and every extern method is a call into it through the _LotAcReq and
 * LotAcReq interfaces. No data is held on the managed side, so consecutive calls act on whatever
 * state the component keeps.
 */
using System;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    [Guid("38C49513-0077-4176-9633-A97EA70203AF")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class LotAcReqClass : _LotAcReq, LotAcReq
    {
        /// <summary>
        /// The identifiers run from this value up by one to LastRec. A member inserted or reordered
        /// here would no longer line up with the component.
        /// </summary>
        [DispId(1610809378)]
        public virtual extern void Clear();

        [DispId(1610809379)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        [DispId(1610809380)]
        public virtual extern bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] [In] DatabaseAddConstants Options);

        [DispId(1610809381)]
        public virtual extern bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] [In] DatabaseAddConstants Options);

        [DispId(1610809382)]
        public virtual extern bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809383)]
        public virtual extern bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809384)]
        public virtual extern bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809385)]
        public virtual extern bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] [In] int Options);

        [DispId(1610809386)]
        public virtual extern bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// UpdateRec and AddRec take another LotAcReq as an interface pointer and return nothing.
        /// Most other members return a bool.
        /// </summary>
        [DispId(1610809387)]
        public virtual extern void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] LotAcReq Value);

        [DispId(1610809388)]
        public virtual extern void AddRec([In] [MarshalAs(UnmanagedType.Interface)] LotAcReq Value);

        /// <summary>
        /// What counts as a valid Index is decided by the component, because the managed side makes
        /// no range check.
        /// </summary>
        [DispId(1610809389)]
        public virtual extern bool GotoRec([In] int Index);

        [DispId(1610809390)]
        public virtual extern bool FirstRec();

        [DispId(1610809391)]
        public virtual extern bool NextRec();

        [DispId(1610809392)]
        public virtual extern bool PrevRec();

        [DispId(1610809393)]
        public virtual extern bool LastRec();
    }
}
