namespace BelviMex.Interop.quameTo {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The class GrrExtClass.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    [Guid("86069430-0818-49A8-91D5-7D3FA609D4F9")]
    public class GrrExtClass : _GrrExt, GrrExt {
        /// <summary>
        /// Clears this instance.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809398)]
        public virtual extern void Clear();

        /// <summary>
        /// Initializes the flags.
        /// </summary>
        /// <param name="Value">The value.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809399)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Finds the specified db.
        /// </summary>
        /// <param name="DB">The db.</param>
        /// <param name="Options">The options.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809400)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);

        /// <summary>
        /// Fills the list.
        /// </summary>
        /// <param name="DB">The db.</param>
        /// <param name="ListToFill">The list to fill.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809401)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// Updates the rec.
        /// </summary>
        /// <param name="Value">The value.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809402)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] GrrExt Value);

        /// <summary>
        /// Adds the rec.
        /// </summary>
        /// <param name="Value">The value.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809403)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] GrrExt Value);

        /// <summary>
        /// Goes to the rec.
        /// </summary>
        /// <param name="Index">The index.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809404)]
        public virtual extern bool GotoRec([In] int Index);

        /// <summary>
        /// Moves to the first rec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809405)]
        public virtual extern bool FirstRec();

        /// <summary>
        /// Moves to the next rec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809406)]
        public virtual extern bool NextRec();

        /// <summary>
        /// Moves to the previous rec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809407)]
        public virtual extern bool PrevRec();

        /// <summary>
        /// Moves to the last rec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809408)]
        public virtual extern bool LastRec();
    }
}
