namespace BelviMex.Interop.quameTo {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The class GrrInfClass.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    [Guid("527E58DD-71E3-4F00-9D96-F276C745408E")]
    public class GrrInfClass : _GrrInf, GrrInf {
        /// <summary>
        /// Clears this instance.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern void Clear();

        /// <summary>
        /// Initializes the flags.
        /// </summary>
        /// <param name="Value">The value.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Adds the specified db.
        /// </summary>
        /// <param name="DB">The db.</param>
        /// <param name="Options">The options.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);

        /// <summary>
        /// Adds the buffer.
        /// </summary>
        /// <param name="DB">The db.</param>
        /// <param name="Options">The options.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);

        /// <summary>
        /// Edits the specified db.
        /// </summary>
        /// <param name="DB">The db.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Deletes the specified db.
        /// </summary>
        /// <param name="DB">The db.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Deletes the buffer.
        /// </summary>
        /// <param name="DB">The db.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Finds the specified db.
        /// </summary>
        /// <param name="DB">The db.</param>
        /// <param name="Options">The options.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);

        /// <summary>
        /// Fills the list.
        /// </summary>
        /// <param name="DB">The db.</param>
        /// <param name="ListToFill">The list to fill.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// Updates the rec.
        /// </summary>
        /// <param name="Value">The value.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] GrrInf Value);

        /// <summary>
        /// Adds the rec.
        /// </summary>
        /// <param name="Value">The value.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] GrrInf Value);

        /// <summary>
        /// Goes to the rec.
        /// </summary>
        /// <param name="Index">The index.</param>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        public virtual extern bool GotoRec([In] int Index);

        /// <summary>
        /// Moves to the first rec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809386)]
        public virtual extern bool FirstRec();

        /// <summary>
        /// Moves to the next rec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809387)]
        public virtual extern bool NextRec();

        /// <summary>
        /// Moves to the previous rec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809388)]
        public virtual extern bool PrevRec();

        /// <summary>
        /// Moves to the last rec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809389)]
        public virtual extern bool LastRec();
    }
}
