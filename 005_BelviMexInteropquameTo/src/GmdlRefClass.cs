namespace BelviMex.Interop.quameTo {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The class GmdlRefClass.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    [Guid("40FC43C0-5393-4436-86C3-79248242DF7C")]
    public class GmdlRefClass : _GmdlRef, GmdlRef {
        /// <summary>
        /// Clears this instance.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809364)]
        public virtual extern void Clear();

        /// <summary>
        /// Initializes the flags.
        /// </summary>
        /// <param name="Value">The value.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Adds the specified db.
        /// </summary>
        /// <param name="DB">The db.</param>
        /// <param name="Options">The options.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);

        /// <summary>
        /// Adds the buffer.
        /// </summary>
        /// <param name="DB">The db.</param>
        /// <param name="Options">The options.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);

        /// <summary>
        /// Edits the specified db.
        /// </summary>
        /// <param name="DB">The db.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Deletes the specified db.
        /// </summary>
        /// <param name="DB">The db.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Deletes the buffer.
        /// </summary>
        /// <param name="DB">The db.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Finds the specified db.
        /// </summary>
        /// <param name="DB">The db.</param>
        /// <param name="Options">The options.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);

        /// <summary>
        /// Fills the list.
        /// </summary>
        /// <param name="DB">The db.</param>
        /// <param name="ListToFill">The list to fill.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// Updates the rec.
        /// </summary>
        /// <param name="Value">The value.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] GmdlRef Value);

        /// <summary>
        /// Adds the rec.
        /// </summary>
        /// <param name="Value">The value.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] GmdlRef Value);

        /// <summary>
        /// Goes to the rec.
        /// </summary>
        /// <param name="Index">The index.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern bool GotoRec([In] int Index);

        /// <summary>
        /// Moves to the first rec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern bool FirstRec();

        /// <summary>
        /// Moves to the next rec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern bool NextRec();

        /// <summary>
        /// Moves to the previous rec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern bool PrevRec();

        /// <summary>
        /// Moves to the last rec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern bool LastRec();
    }
}
