/*
 * Declares a dual COM interface for record operations that an external COM component implements,
 * such as add, edit, delete, find, list filling and moving between records. No method here has a
 * body: the runtime forwards each call to the COM object. Early-bound calls reach it through its
 * vtable slot, and late-bound calls go through IDispatch using the method's DispId. Databases are
 * passed as Database interface pointers and records as DselDfgp interface pointers.
 */
using BelviMex.Interop.quameTo;
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// The Guid must match the interface ID in the component's type library, because the runtime
    /// uses it in QueryInterface. The TypeLibType flags repeat that library's hidden, dual,
    /// non-extensible and dispatchable attributes.
    /// </summary>
    [Guid("B8B3FDA5-4782-4BCE-90E8-DC8E30514E5B")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _DselDfgp
    {

        /// <summary>
        /// InternalCall with no body hands the call to the COM object. Keep the members in this
        /// order, because vtable slots are matched by position, not by name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809364)]
        void Clear();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// OptionalAttribute lets C# callers leave out Options. DB is marshaled as a COM interface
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

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// The method returns void, and PreserveSig is not set. So a failing HRESULT from the
        /// component reaches the caller as an exception, not as a return value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] DselDfgp Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        void AddRec([In] [MarshalAs(UnmanagedType.Interface)] DselDfgp Value);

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
