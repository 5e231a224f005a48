/*
 * Declares a COM interface imported from a type library, so managed code can call an unmanaged
 * object through it with no managed implementation behind any member. Most calls take a Database
 * interface pointer; UpdateRec and AddRec take a DselShgp object, and GotoRec, FirstRec, NextRec,
 * PrevRec and LastRec take at most an int. Every bool result crosses the boundary as a
 * VARIANT_BOOL. The runtime forwards each call to the COM object, so any state the calls share is
 * held on the COM side, not in managed code.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace quameTo
{
    /// <summary>
    /// The Guid must equal the interface ID in the type library, because the runtime uses it in
    /// QueryInterface when a COM object is cast to this type; TypeLibType carries the library's
    /// type flag bits.
    /// </summary>
    [TypeLibType(4304)]
    [Guid("B168643E-1E83-4C30-A8D5-FA850DF94367")]
    [ComImport]
    public interface _DselShgp
    {
        /// <summary>
        /// Because the interface is ComImport, declaration order fixes the vtable slots, so members
        /// must not be reordered, inserted or removed even though each also carries a DispId for
        /// late-bound calls.
        /// </summary>
        [DispId(1610809364)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();

        [DispId(1610809365)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Optional lets C# callers leave Options out; the result is converted from a VARIANT_BOOL,
        /// where -1 stands for true and 0 for false.
        /// </summary>
        [DispId(1610809366)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(1610809367)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);

        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809370)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB);

        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] int Options);

        /// <summary>
        /// ListToFill is typed as object in C# but marshaled as an IDispatch pointer, so whatever
        /// is passed must expose IDispatch to the COM side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// UpdateRec and AddRec take the DselShgp type itself, passed as a COM interface pointer,
        /// and return nothing, so a failure can only surface as an exception from the HRESULT.
        /// </summary>
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] DselShgp Value);

        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In][MarshalAs(UnmanagedType.Interface)] DselShgp Value);

        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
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
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool LastRec();
    }
}
