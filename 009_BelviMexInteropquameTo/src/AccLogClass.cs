/*
 * Gives managed code a typed handle on a COM coclass. Every method is extern with InternalCall, so
 * the runtime routes each call to the underlying COM object and no logic runs in managed code.
 * Each Database argument is passed as a COM interface pointer, and each bool result is what the
 * COM method returns.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// TypeLibType(2) is the FCanCreate flag, which lets new create the object through the CLSID in
    /// the Guid.
    /// </summary>
    [Guid("CA270388-7360-4C2E-ACAD-BCEB24626347")]
    [TypeLibType(2)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    public class AccLogClass : _AccLog, AccLog {
		// Methods ------------------------------------------------------------------

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030016)]
        public virtual extern void Clear();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030017)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);

        /// <summary>
        /// Options is optional, and omitting it in C# passes the enum's default value, 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030018)]
        public virtual extern bool Add([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [In(), Optional()] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030019)]
        public virtual extern bool AddBuffer([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [In(), Optional()] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001A)]
        public virtual extern bool Edit([In(), MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001B)]
        public virtual extern bool Delete([In(), MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001C)]
        public virtual extern bool DeleteBuffer([In(), MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001D)]
        public virtual extern bool Find([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [In(), Optional()] int Options);

        /// <summary>
        /// The parameter is typed object but crosses the boundary as an IDispatch pointer, so
        /// marshalling needs the list object to expose IDispatch.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001E)]
        public virtual extern bool FillList([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [In(), MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001F)]
        public virtual extern void UpdateRec([In(), MarshalAs(UnmanagedType.Interface)] AccLog Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030020)]
        public virtual extern void AddRec([In(), MarshalAs(UnmanagedType.Interface)] AccLog Value);

        /// <summary>
        /// Each DispId gives the dispatch identifier used when the member is invoked late-bound
        /// through IDispatch.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030021)]
        public virtual extern bool GotoRec([In()] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030022)]
        public virtual extern bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030023)]
        public virtual extern bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030024)]
        public virtual extern bool PrevRec();

        /// <summary>
        /// Like the other record-moving methods, this one hands back the COM method's bool result
        /// as it is.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030025)]
        public virtual extern bool LastRec();
    }
}
