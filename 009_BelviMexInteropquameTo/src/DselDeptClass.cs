/*
 * Exposes a COM class as a managed type: constructing DselDeptClass asks the runtime to create the
 * COM object registered under the GUID below, and every method call is forwarded to that object.
 * No managed state is kept here, since each member is an extern stub whose work and return value
 * come from the COM component. Each dispatch ID ties a method to the member the component expects
 * for late-bound calls, and the sibling Dsel classes use the same IDs for the same method names.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    #pragma warning disable 1591 // disable warnings about XML comments.

    /// <summary>
    /// ClassInterface value 0 stops a class interface from being generated, so callers reach these
    /// members through the implemented interfaces; TypeLibType value 2 flags the type as creatable.
    /// </summary>
    [ComImport]
    [Guid("93ABB859-E55B-463E-85F2-58DA49FF8C81")]
    [ClassInterface((short)0)]
    [TypeLibType((short)2)]
    public class DselDeptClass : _DselDept, DselDept
    {
        /// <summary>
        /// Dispatch IDs must keep matching the component's type library; changing one sends
        /// late-bound calls to another member or makes them fail.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809364)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// DB is passed as a COM interface pointer, and Options carries the Optional attribute so
        /// COM-aware callers may leave it out.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        public virtual extern bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        public virtual extern bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        public virtual extern bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        public virtual extern bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        public virtual extern bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        public virtual extern bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] int Options);
        /// <summary>
        /// ListToFill is marshalled as an IDispatch pointer, so whatever object is supplied must be
        /// reachable through IDispatch.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        public virtual extern bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Value is typed as the DselDept interface, so another object of this same record kind is
        /// what gets passed in.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] DselDept Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] DselDept Value);
        /// <summary>
        /// Index goes across as a plain 32-bit value with no check on the managed side, so any
        /// range rule is applied by the COM component.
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
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern bool LastRec();
    }
}
