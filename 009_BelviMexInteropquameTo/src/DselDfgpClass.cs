/*
 * Makes a COM class usable from managed code: creating DselDfgpClass has the runtime instantiate
 * the COM object named by the GUID attribute, and each method call is relayed to that object.
 * Nothing is stored on the managed side; every member is an extern declaration whose effect and
 * return value are produced by the component. Matching dispatch IDs keep late-bound calls pointed
 * at the right members, and the same numbers appear for the same method names in the other Dsel
 * classes.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    #pragma warning disable 1591 // disable warnings about XML comments.

    /// <summary>
    /// With no class interface generated, calls go through _DselDfgp and DselDfgp, and the
    /// creatable flag lets the type be instantiated directly.
    /// </summary>
    [ComImport]
    [Guid("3A1E1357-9707-4864-84C8-F33523E5EFB3")]
    [ClassInterface((short)0)]
    [TypeLibType((short)2)]
    public class DselDfgpClass : _DselDfgp, DselDfgp
    {
        /// <summary>
        /// Extern plus InternalCall means there is no managed body; the runtime forwards the call
        /// to the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809364)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options is marked optional, so it may be omitted by COM-aware callers; DB crosses as a
        /// COM interface pointer.
        /// </summary>
        [DispId(1610809366)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);
        /// <summary>
        /// AddBuffer has exactly the same parameters as Add and is told apart only by its dispatch
        /// ID.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        public virtual extern bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        public virtual extern bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] int Options);
        /// <summary>
        /// The list object is passed as an IDispatch pointer, so it must support IDispatch to be
        /// accepted.
        /// </summary>
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] DselDfgp Value);
        /// <summary>
        /// The record argument is typed as DselDfgp, so an object of this same kind is what AddRec
        /// and UpdateRec expect.
        /// </summary>
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] DselDfgp Value);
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
        /// <summary>
        /// The five movement methods return whatever bool the component gives back, and GotoRec is
        /// the only one taking an argument.
        /// </summary>
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }
}
