/*
 * Wraps a COM component for .NET: `new` creates the COM object registered under the Guid CLSID,
 * and every extern member is a call into it through the runtime callable wrapper. The class
 * carries no managed state, so any values between calls live in the COM object. It shares its
 * member list with the sibling part classes, but its DispIds are its own.
 */
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// Guid is the CLSID used when this class is created with new; changing it makes new create a
    /// different COM class.
    /// </summary>
    [Guid("B572854E-E5B7-4345-AD62-756A2F7AAA22")]
    [TypeLibType((short)2)]
    [ComImport]
    [ClassInterface((short)0)]
    public class PartRevClass : _PartRev, PartRev
    {
        /// <summary>
        /// DispIds here run consecutively in declaration order. They reuse numbers that sibling
        /// classes give to other members, since each id is scoped to its own interface, so ids must
        /// not be copied between classes.
        /// </summary>
        [DispId(1610809374)]
        public virtual extern void Clear();

        [DispId(1610809375)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        [DispId(1610809376)]
        public virtual extern bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(1610809377)]
        public virtual extern bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(1610809378)]
        public virtual extern bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809379)]
        public virtual extern bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809380)]
        public virtual extern bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Options in Find is a plain int, unlike the enum-typed Options of Add; if a C# caller
        /// omits it, 0 is passed.
        /// </summary>
        [DispId(1610809381)]
        public virtual extern bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

        [DispId(1610809382)]
        public virtual extern bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [DispId(1610809383)]
        public virtual extern void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] PartRev Value);

        /// <summary>
        /// Value must implement PartRev; it is passed as an interface pointer, like DB in the
        /// methods above.
        /// </summary>
        [DispId(1610809384)]
        public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] PartRev Value);

        [DispId(1610809385)]
        public virtual extern bool GotoRec([In] int Index);

        [DispId(1610809386)]
        public virtual extern bool FirstRec();

        [DispId(1610809387)]
        public virtual extern bool NextRec();

        [DispId(1610809388)]
        public virtual extern bool PrevRec();

        [DispId(1610809389)]
        public virtual extern bool LastRec();
    }
}
