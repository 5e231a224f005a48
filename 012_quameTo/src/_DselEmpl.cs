/*
 * Declares a dual COM interface for DselEmpl records that an external component stores and
 * navigates. Every member is bodiless, and the runtime dispatches it to the COM object by vtable
 * slot or, late-bound, by DispId through IDispatch. Database arguments and record arguments both
 * cross as COM interface pointers.
 */
using BelviMex.Interop.quameTo;
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// The Guid identifies the interface in QueryInterface and must match the component's type
    /// library. The flags mirror that library's dual, dispatchable, non-extensible and hidden
    /// attributes.
    /// </summary>
    [Guid("865D8B8E-66F9-403F-A7F2-F3C0C22BF7CE")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _DselEmpl
    {

        /// <summary>
        /// The runtime supplies the body of this and every later member. Reordering members shifts
        /// their vtable slots and sends early-bound calls to the wrong method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809364)]
        void Clear();

        /// <summary>
        /// Value is passed by value as a SQLFlagConstants enum.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        void InitializeFlags([In] SQLFlagConstants Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// This takes a DselEmpl interface pointer and returns nothing. Because PreserveSig is off,
        /// a failure HRESULT is thrown as an exception.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] DselEmpl Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        void AddRec([In] [MarshalAs(UnmanagedType.Interface)] DselEmpl Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        bool GotoRec([In] int Index);

        /// <summary>
        /// The navigation methods return bool. An HRESULT failure does not come back as false,
        /// since the interop layer throws on it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        bool PrevRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        bool LastRec();
    }
}
