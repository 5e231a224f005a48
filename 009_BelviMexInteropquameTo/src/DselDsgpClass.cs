/*
 * Maps a COM class onto a managed type, so that constructing DselDsgpClass leads the runtime to
 * create the COM object registered under the GUID attribute and forward each call to it. No fields
 * are kept; every member is an extern stub whose effect and return value are supplied by the
 * component. The dispatch IDs form one consecutive range, matching the IDs used for methods of the
 * same name in the other Dsel classes, and late-bound callers rely on them to reach each member.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    #pragma warning disable 1591 // disable warnings about XML comments.

    /// <summary>
    /// The creatable flag and the class GUID together let the type be instantiated directly, while
    /// ClassInterface 0 leaves the implemented interfaces as the way to call it.
    /// </summary>
    [ComImport]
    [Guid("4A57D82D-CC7A-40FE-9A1D-7A49AC113E7A")]
    [ClassInterface((short)0)]
    [TypeLibType((short)2)]
    public class DselDsgpClass : _DselDsgp, DselDsgp
    {
        /// <summary>
        /// With no managed body, the runtime passes this call straight to the COM object.
        /// </summary>
        [DispId(1610809364)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options carries the Optional attribute and DB is passed as a COM interface pointer.
        /// </summary>
        [DispId(1610809366)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);
        [DispId(1610809367)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// DeleteBuffer takes only the Database argument, the same as Delete, and is told apart by
        /// its dispatch ID.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        public virtual extern bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] int Options);
        /// <summary>
        /// ListToFill crosses as an IDispatch pointer, so the object passed must expose IDispatch.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        public virtual extern bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] DselDsgp Value);
        /// <summary>
        /// The record argument is a DselDsgp interface reference, passed in only.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] DselDsgp Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern bool GotoRec([In] int Index);
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        /// <summary>
        /// Like the other movement calls, LastRec takes nothing and returns the component's bool.
        /// </summary>
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }
}
