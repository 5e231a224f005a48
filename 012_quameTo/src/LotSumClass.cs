/*
 * Wraps the COM coclass identified by the Guid attribute. Creating a LotSumClass creates the
 * native object, and each extern member has no body of its own, so every call is passed through
 * the _LotSum and LotSum interfaces. The component holds all state and returns all results.
 */
using System;
using System.Runtime.InteropServices;

namespace quameTo
{
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    [Guid("75D2C8CD-C258-4276-BCC7-24D341FD5CBF")]
    public class LotSumClass : _LotSum, LotSum
    {
        /// <summary>
        /// The dispatch identifiers run consecutively from this value through LastRec. They must
        /// match the component's values, because late-bound calls through IDispatch use only these
        /// numbers.
        /// </summary>
        [DispId(1610809400)]
        public virtual extern void Clear();

        [DispId(1610809401)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        [DispId(1610809402)]
        public virtual extern bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] [In] DatabaseAddConstants Options);

        [DispId(1610809403)]
        public virtual extern bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] [In] DatabaseAddConstants Options);

        [DispId(1610809404)]
        public virtual extern bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809405)]
        public virtual extern bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809406)]
        public virtual extern bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809407)]
        public virtual extern bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] [In] int Options);

        [DispId(1610809408)]
        public virtual extern bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// UpdateRec and AddRec take another LotSum passed as a COM interface pointer. Both return
        /// no success flag.
        /// </summary>
        [DispId(1610809409)]
        public virtual extern void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] LotSum Value);

        [DispId(1610809410)]
        public virtual extern void AddRec([In] [MarshalAs(UnmanagedType.Interface)] LotSum Value);

        /// <summary>
        /// Index is passed in as a plain int. Any range rule for it is kept by the component, not
        /// by this class.
        /// </summary>
        [DispId(1610809411)]
        public virtual extern bool GotoRec([In] int Index);

        [DispId(1610809412)]
        public virtual extern bool FirstRec();

        [DispId(1610809413)]
        public virtual extern bool NextRec();

        [DispId(1610809414)]
        public virtual extern bool PrevRec();

        [DispId(1610809415)]
        public virtual extern bool LastRec();
    }
}
