/*
 * Declares a dual COM interface over an external component's DselDsgp records, covering database
 * add, edit, delete, find and list filling plus record navigation. The runtime implements each
 * member by forwarding to the COM object, and no managed logic runs. The declaration order fixes
 * vtable slots and the DispIds fix late-bound dispatch, so both must stay as the type library
 * defines them.
 */
using BelviMex.Interop.quameTo;
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// The runtime passes this Guid to QueryInterface when it casts a COM object to this interface.
    /// </summary>
    [Guid("A2D11E13-7930-4AC0-91E8-262ECDC1B7A9")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _DselDsgp
    {

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809364)]
        void Clear();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Options is marked optional, so C# callers may omit it. DB goes across as a COM interface
        /// pointer.
        /// </summary>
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

        /// <summary>
        /// Options here is a plain int, not an enum. The managed side checks no range, so any value
        /// reaches the component unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] DselDsgp Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        void AddRec([In] [MarshalAs(UnmanagedType.Interface)] DselDsgp Value);

        /// <summary>
        /// Index is passed by value as a 32-bit integer with no bounds check here. Any range it
        /// must fall in is enforced by the component.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        bool GotoRec([In] int Index);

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
