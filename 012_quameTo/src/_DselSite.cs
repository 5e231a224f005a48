/*
 * Declares a COM interface imported from a type library, letting managed code reach an unmanaged
 * object whose every member is forwarded by the runtime. A Database interface pointer goes to Add,
 * AddBuffer, Edit, Delete, DeleteBuffer, Find and FillList, while UpdateRec and AddRec receive a
 * DselSite object and the GotoRec, FirstRec, NextRec, PrevRec and LastRec calls take at most an
 * int index. Each bool result is marshaled from a VARIANT_BOOL, and any shared state lives in the
 * COM object rather than here.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace quameTo
{
    /// <summary>
    /// The runtime matches this Guid against the COM object's interface ID on cast, so it has to
    /// stay identical to the type library's value.
    /// </summary>
    [TypeLibType(4304)]
    [Guid("A0F07955-3B08-4FB1-A47A-A24D05201FAC")]
    [ComImport]
    public interface _DselSite
    {
        /// <summary>
        /// Member order defines the vtable layout of an imported interface, so moving or dropping
        /// any member sends calls to the wrong slot; the DispId values only govern late-bound
        /// IDispatch calls.
        /// </summary>
        [DispId(1610809364)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        void InitializeFlags([In] SQLFlagConstants Value);

        [DispId(1610809366)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);

        [DispId(1610809367)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);

        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809369)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB);

        /// <summary>
        /// Options is an int marked Optional, so C# callers may omit it; the value reaches the COM
        /// method unchanged as a 32-bit integer.
        /// </summary>
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] int Options);

        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// Both record calls take a DselSite, marshaled as a COM interface pointer, and return
        /// void, so only a failing HRESULT, raised as an exception, reports an error.
        /// </summary>
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] DselSite Value);

        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In][MarshalAs(UnmanagedType.Interface)] DselSite Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool GotoRec([In]int Index);

        [DispId(1610809376)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();

        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool NextRec();

        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool PrevRec();

        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool LastRec();
    }
}
