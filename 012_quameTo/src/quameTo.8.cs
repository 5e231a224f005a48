/*
 * Declares two hidden dual COM interfaces through which managed code calls an unmanaged component
 * whose members, by signature, act on a Database object: clearing and flagging, adding, editing,
 * deleting and finding, filling a list, copying from another record object, and stepping through
 * records. Both interfaces declare the same operations but have separate GUIDs and dispatch IDs,
 * so neither can stand in for the other. The runtime supplies every body, so all behaviour,
 * including what each boolean result means, comes from the COM object.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo
{

    /// <summary>
    /// The GUID must match the component's interface identifier, or the cast to this interface
    /// fails. Because the interface is dual, vtable calls follow declaration order, so members must
    /// not be reordered, inserted or removed.
    /// </summary>
    [ComImport]
    [Guid("634255EB-B338-48D9-A31B-89026D9A5C9A")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _SecuInf {
        /// <summary>
        /// InternalCall with ComImport leaves the body to the runtime, which forwards the call to
        /// the COM object. DispId values rise by one from this member and are what late-bound
        /// callers use.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options is marked optional so COM and late-bound callers can omit it. The Database
        /// argument is passed as a COM interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill must be an object the runtime can marshal as IDispatch; the callee sees it
        /// only through that interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take another SecuInf typed as an interface, so the argument must
        /// itself be a COM object implementing it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SecuInf Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] SecuInf Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809386)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809387)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809388)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809389)]
        bool LastRec();
    }

    /// <summary>
    /// Declares the same members as _SecuInf, but its dispatch IDs start two higher, so each name
    /// has a different DispId here. Copying IDs between the two interfaces would route late-bound
    /// calls to the wrong member.
    /// </summary>
    [ComImport]
    [Guid("2F621666-ECF2-4E95-81A4-95BEC5854757")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _SecuXtr {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Takes a SecuXtr rather than a SecuInf, so objects of one kind cannot be passed to the
        /// other interface's UpdateRec or AddRec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SecuXtr Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809386)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] SecuXtr Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809387)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809388)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809389)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809390)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809391)]
        bool LastRec();
    }
}
