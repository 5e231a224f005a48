/*
 * Wraps a creatable COM class for managed callers, and has no managed fields or bodies: each
 * extern member is forwarded by the runtime to the COM object created from the Guid. Calls taking
 * a Database pass a COM interface pointer to the server. The methods taking another JobOpLot hand
 * over a second instance of the same type. The parameterless boolean calls and GotoRec work
 * against whatever position the COM object tracks between calls.
 */
namespace BelviMex.Interop.quameTo
{
    using static System.Diagnostics.Contracts.Contract;

    using System;
    using System.Diagnostics.Contracts;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;


    /// <summary>
    /// FCanCreate marks the type as creatable, so new JobOpLotClass() creates the COM object
    /// registered under this Guid. ClassInterfaceType.None leaves the implemented interfaces as the
    /// only COM-visible surface.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("5DDA32B4-04ED-4DB3-BF70-99AE65C251E9")]
    public class JobOpLotClass : _JobOpLot, JobOpLot
    {
        /// <summary>
        /// This DispId run repeats the one in JobOpDscClass member for member. DispIds are scoped
        /// to each dispatch interface, so the overlap does not clash.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809364)]
        public virtual extern void Clear();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// The Optional attribute lets C# callers omit Options. The Database argument crosses as an
        /// interface pointer rather than being copied.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        public virtual extern bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);

        /// <summary>
        /// AddBuffer has the same signature and marshalling as Add, differing only in its DispId,
        /// so late-bound callers tell them apart by that ID.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        public virtual extern bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        public virtual extern bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        public virtual extern bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        public virtual extern bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        public virtual extern bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);

        /// <summary>
        /// The IDispatch marshalling means the list object is reached only through late binding by
        /// the server.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        public virtual extern bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] JobOpLot Value);

        /// <summary>
        /// The record argument is marshalled as the JobLot interface pointer, so the server sees
        /// the same object the caller holds.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern void AddRec([In] [MarshalAs(UnmanagedType.Interface)] JobOpLot Value);

        /// <summary>
        /// The int is passed as is, and the bool result is whatever the COM object reports.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern bool GotoRec([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern bool PrevRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern bool LastRec();
    }
}
