/*
 * Declares a COM interface imported from a type library; the runtime forwards each member to an
 * unmanaged object, so none has a managed body. Add, AddBuffer, Edit, Delete, DeleteBuffer, Find
 * and FillList each take a Database interface pointer, UpdateRec and AddRec take a DselTest
 * object, and GotoRec, FirstRec, NextRec, PrevRec and LastRec take at most an int. All bool
 * results arrive as VARIANT_BOOL values, and whatever state links these calls sits in the COM
 * object.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// The Guid identifies this interface in QueryInterface calls the runtime makes on cast, so it
    /// must keep the type library's exact value.
    /// </summary>
    [TypeLibType(4304)]
    [Guid("6302A512-D51D-48D1-8107-0B7CDD11F12D")]
    [ComImport]
    public interface _DselTest
    {
        /// <summary>
        /// An imported interface binds calls by vtable position in declaration order, so keep
        /// members in this exact order; the DispId on each serves late-bound callers.
        /// </summary>
        [DispId(1610809364)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        void InitializeFlags([In] SQLFlagConstants Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);

        [DispId(1610809367)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB);

        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] int Options);

        /// <summary>
        /// The second argument is declared object but marshaled as an IDispatch pointer, so the
        /// passed object must be reachable through IDispatch on the COM side.
        /// </summary>
        [DispId(1610809372)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] DselTest Value);

        /// <summary>
        /// AddRec and UpdateRec pass a DselTest as a COM interface pointer and return void; an
        /// error can surface only as an exception mapped from the HRESULT.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        void AddRec([In][MarshalAs(UnmanagedType.Interface)] DselTest Value);

        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool GotoRec([In]int Index);

        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool PrevRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool LastRec();
    }
}
