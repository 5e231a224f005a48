/*
 * Exposes an unmanaged COM class through the _JobSum and JobSum interfaces. None of its members
 * has a managed body, so every call goes to the server registered under the Guid on the class.
 * Database arguments cross as interface pointers, ListToFill crosses as an IDispatch pointer, and
 * UpdateRec and AddRec take another JobSum.
 */
namespace quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport plus this Guid means creating a JobSumClass creates the registered COM object. No
    /// class interface is produced, so callers must work through the implemented interfaces.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), Guid("A98FEFAB-DE37-4267-A1C6-AAA2E857BF8E"), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport]
    public class JobSumClass : _JobSum, JobSum
    {
        /// <summary>
        /// Unlike the Job operation classes, the DispIds here start at 0x6003003c and run
        /// consecutively to 0x6003004b for LastRec. Each value must stay equal to the type
        /// library's id, or late-bound calls reach the wrong member or none.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003003c)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003003d)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003003e)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003003f)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030040)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030041)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030042)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Options is an Optional int rather than an enum, so any 32-bit value can be passed. The
        /// server alone gives it meaning.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030043)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030044)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take a JobSum interface, not the concrete class, so any
        /// implementation of that interface is accepted by the marshaller.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030045)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] JobSum Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030046)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] JobSum Value);
        /// <summary>
        /// Every navigation method from GotoRec to LastRec returns the server's bool unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030047)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030048)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030049)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003004a)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003004b)]
        public virtual extern bool LastRec();
    }
}
