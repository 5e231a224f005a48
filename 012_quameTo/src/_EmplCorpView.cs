/*
 * Declares a COM interface imported from a type library whose members the runtime forwards to an
 * unmanaged object. It offers Clear, InitializeFlags, Find, FillList, the EmplCorpView-typed
 * UpdateRec and AddRec, and the index-based navigation calls, but no Add, AddBuffer, Edit, Delete
 * or DeleteBuffer members. Bool results are marshaled from VARIANT_BOOL values.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace BelviMex.Interop.quameTo
{
    [TypeLibType(4304)]
    [Guid("8862145B-8E63-4653-8F13-24316CBBFF57")]
    [ComImport]
    public interface _EmplCorpView
    {
        /// <summary>
        /// DispIds here begin at a different value than in the Dsel interfaces, so dispatch IDs
        /// must not be reused across them; vtable order still follows declaration order.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        void Clear();

        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In] SQLFlagConstants Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

        /// <summary>
        /// ListToFill must expose IDispatch, since it is marshaled as an IDispatch pointer rather
        /// than as a managed object.
        /// </summary>
        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] EmplCorpView Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        void AddRec([In][MarshalAs(UnmanagedType.Interface)] EmplCorpView Value);

        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool GotoRec([In]int Index);

        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809386)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809387)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool PrevRec();

        [DispId(1610809388)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool LastRec();
    }
}
