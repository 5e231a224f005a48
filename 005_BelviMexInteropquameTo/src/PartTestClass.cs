/*
 * Makes a COM class usable from .NET through the two interfaces it lists; `new` creates the object
 * registered under the Guid CLSID, and every extern member calls into it. It carries the same
 * record members as the sibling part classes. It also declares a VARIANT-returning CountRec and
 * two int properties, Part and Test, which are also forwarded to the COM object.
 */
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// ClassInterfaceType.None, the value 0 here, means callers use _PartTest or PartTest rather
    /// than a generated class interface.
    /// </summary>
    [TypeLibType((short)2)]
    [ClassInterface((short)0)]
    [Guid("6BAE94D9-8D05-4D3F-90C0-4FC2477E3DAE")]
    [ComImport]
    public class PartTestClass : _PartTest, PartTest
    {
        [DispId(1610809380)]
        public virtual extern void Clear();

        [DispId(1610809381)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Options is Optional, so C# callers can omit it and 0 is sent; DB goes across as an
        /// interface pointer.
        /// </summary>
        [DispId(1610809382)]
        public virtual extern bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(1610809383)]
        public virtual extern bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(1610809384)]
        public virtual extern bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809385)]
        public virtual extern bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809386)]
        public virtual extern bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809387)]
        public virtual extern bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

        /// <summary>
        /// ListToFill must be reachable as IDispatch because of its MarshalAs attribute.
        /// </summary>
        [DispId(1610809388)]
        public virtual extern bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// Value is any object implementing PartTest.
        /// </summary>
        [DispId(1610809389)]
        public virtual extern void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] PartTest Value);

        [DispId(1610809390)]
        public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] PartTest Value);

        [DispId(1610809391)]
        public virtual extern bool GotoRec([In] int Index);

        [DispId(1610809392)]
        public virtual extern bool FirstRec();

        [DispId(1610809393)]
        public virtual extern bool NextRec();

        [DispId(1610809394)]
        public virtual extern bool PrevRec();

        [DispId(1610809395)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        [DispId(1745027072)]
        public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// Part and Test are plain int properties with no DispId attribute.
        /// </summary>
        public virtual extern int Part { get; set; }
        public virtual extern int Test { get; set; }
    }
}
