/*
 * Binds .NET code to a COM class identified by the Guid CLSID; each extern member forwards to that
 * object through the runtime callable wrapper. The class has no fields or managed code of its own.
 * Any state shared by these members is kept by the COM object itself.
 */
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    [Guid("3D2E5C41-0DA7-4004-A891-5F4084576D48")]
    [TypeLibType((short)2)]
    [ComImport]
    [ClassInterface((short)0)]
    public class PartSnClass : _PartSn, PartSn
    {
        /// <summary>
        /// The DispIds start here and rise by one per member; inserting or reordering members does
        /// not renumber them, so each id must stay with its own member.
        /// </summary>
        [DispId(1610809366)]
        public virtual extern void Clear();

        [DispId(1610809367)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Options may be omitted by C# callers because of Optional; the omitted enum value goes
        /// across as 0.
        /// </summary>
        [DispId(1610809368)]
        public virtual extern bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(1610809369)]
        public virtual extern bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(1610809370)]
        public virtual extern bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809371)]
        public virtual extern bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809372)]
        public virtual extern bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809373)]
        public virtual extern bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

        /// <summary>
        /// ListToFill is marshaled as IDispatch, so the object must support late binding for the
        /// component to use it.
        /// </summary>
        [DispId(1610809374)]
        public virtual extern bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [DispId(1610809375)]
        public virtual extern void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] PartSn Value);

        [DispId(1610809376)]
        public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] PartSn Value);

        /// <summary>
        /// GotoRec takes a 32-bit Index and returns the component's bool result unchanged.
        /// </summary>
        [DispId(1610809377)]
        public virtual extern bool GotoRec([In] int Index);

        [DispId(1610809378)]
        public virtual extern bool FirstRec();

        [DispId(1610809379)]
        public virtual extern bool NextRec();

        [DispId(1610809380)]
        public virtual extern bool PrevRec();

        [DispId(1610809381)]
        public virtual extern bool LastRec();
    }
}
