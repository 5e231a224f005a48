/*
 * Provides a managed wrapper for a COM class: newing DselDivClass makes the runtime create the COM
 * object identified by the GUID attribute, and every member call is handed on to that object. The
 * wrapper keeps no state, and each method is an extern stub, so all behaviour and results come
 * from the component. Dispatch IDs link each method to the member the component expects and are
 * shared with the other Dsel classes for methods of the same name.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    #pragma warning disable 1591 // disable warnings about XML comments.

    /// <summary>
    /// The GUID here names a different COM class from its siblings even though the member list is
    /// the same; ClassInterface 0 suppresses a generated class interface.
    /// </summary>
    [ComImport]
    [ClassInterface((short)0)]
    [Guid("E57A41CA-0047-4E4B-9FBE-17FACA467B43")]
    [TypeLibType((short)2)]
    public class DselDivClass : _DselDiv, DselDiv
    {
        /// <summary>
        /// These dispatch IDs must not change unless the component's type library changes with
        /// them, or late-bound calls will reach the wrong member.
        /// </summary>
        [DispId(1610809364)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [DispId(1610809365)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// DB is marshalled as a COM interface pointer, and the optional Options value may be left
        /// off by COM-aware callers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        public virtual extern bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);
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
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        public virtual extern bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);
        /// <summary>
        /// Value must be a DselDiv reference, letting one object of this kind be passed to another.
        /// </summary>
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] DselDiv Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] DselDiv Value);
        /// <summary>
        /// Index is sent unchecked as a 32-bit integer; whatever range applies is enforced by the
        /// component.
        /// </summary>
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
        /// The movement calls carry no arguments, and each result is the bool the component
        /// reports.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern bool LastRec();
    }
}
