/*
 * Declares a COM interface imported from a type library through which managed code drives an
 * unmanaged object; the runtime forwards every member, so none has a managed body. Most members
 * take a Database interface pointer, UpdateRec and AddRec take a DselTsgp object, and GotoRec,
 * FirstRec, NextRec, PrevRec and LastRec take at most an int. Each bool return is converted from a
 * VARIANT_BOOL, and any state the calls share is held by the COM object, not in managed code.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// Casting a COM object to this interface makes the runtime call QueryInterface with this Guid,
    /// so the value must match the type library exactly.
    /// </summary>
    [TypeLibType(4304)]
    [Guid("08EE1D62-40B2-4876-9825-CB240E0951C7")]
    [ComImport]
    public interface _DselTsgp
    {
        /// <summary>
        /// Vtable slots follow declaration order in an imported interface, so reordering, adding or
        /// removing a member misroutes calls; DispId values apply only to IDispatch-based calls.
        /// </summary>
        [DispId(1610809364)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();

        [DispId(1610809365)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Options is marked Optional, so C# callers may omit it; the bool comes back from a
        /// VARIANT_BOOL in which -1 means true and 0 false.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool AddBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(1610809368)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB);

        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] int Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// The record calls take a DselTsgp passed as a COM interface pointer and return void, so
        /// they report failure only as an exception raised from the HRESULT.
        /// </summary>
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] DselTsgp Value);

        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In][MarshalAs(UnmanagedType.Interface)] DselTsgp Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool GotoRec([In]int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool FirstRec();

        [DispId(1610809377)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();

        [DispId(1610809378)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();

        [DispId(1610809379)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
}
