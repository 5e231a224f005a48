/*
 * Binds a COM class to a managed type, so that creating DselDescClass makes the runtime
 * instantiate the COM object identified by the GUID attribute and route every call to it. The
 * class holds no fields; each extern member is a stub whose behaviour and result belong to the
 * component. The dispatch IDs run in one consecutive block and match those used for the same
 * method names in the neighbouring Dsel classes, which is what lets late-bound callers find each
 * member.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    #pragma warning disable 1591 // disable warnings about XML comments.

    /// <summary>
    /// The class GUID is what the runtime uses to create the COM object, so it must equal the
    /// component's registered identifier.
    /// </summary>
    [ComImport]
    [Guid("A9C32643-4ECD-407E-8D6C-E7892FB0C67D")]
    [ClassInterface((short)0)]
    [TypeLibType((short)2)]
    public class DselDescClass : _DselDesc, DselDesc
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809364)]
        public virtual extern void Clear();
        /// <summary>
        /// The SQLFlagConstants value is passed in only, so nothing comes back to the caller
        /// through this parameter.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        public virtual extern bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        public virtual extern bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);
        /// <summary>
        /// Attribute order on these members differs between the files and has no effect; only the
        /// DispId and MethodImpl values matter.
        /// </summary>
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Options here is a plain int, unlike the DatabaseAddConstants enum that Add and AddBuffer
        /// take, and it is optional as well.
        /// </summary>
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] int Options);
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec both accept a DselDesc interface reference, so a second object of
        /// this kind is handed over as a COM interface pointer.
        /// </summary>
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] DselDesc Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] DselDesc Value);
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
        /// Each of the record-movement calls takes no arguments and returns the bool the component
        /// reports.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern bool LastRec();
    }
}
