/*
 * Exposes a COM component to .NET as a class whose members have no managed body: each extern call
 * is forwarded through the runtime callable wrapper to the COM object created from the CLSID in
 * the Guid attribute. That one object implements both listed interfaces. The DispId on each member
 * fixes which dispatch entry a late-bound call reaches, so these numbers must match the
 * component's type library.
 */
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// ClassInterface 0 is ClassInterfaceType.None, so no extra class interface is generated and
    /// callers reach members only through _PartLot or PartLot.
    /// </summary>
    [TypeLibType((short)2)]
    [ClassInterface((short)0)]
    [Guid("F99AB0EF-09A8-4CB8-9D17-E7A74DDA23A2")]
    [ComImport]
    public class PartLotClass : _PartLot, PartLot
    {
        [DispId(1610809386)]
        public virtual extern void Clear();

        [DispId(1610809387)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Options is marked Optional, so C# callers can leave it out; DB crosses to the component
        /// as a COM interface pointer.
        /// </summary>
        [DispId(1610809388)]
        public virtual extern bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(1610809389)]
        public virtual extern bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(1610809390)]
        public virtual extern bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809391)]
        public virtual extern bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809392)]
        public virtual extern bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809393)]
        public virtual extern bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

        /// <summary>
        /// ListToFill is marshaled as IDispatch, so the object passed must be reachable through
        /// late binding on the COM side.
        /// </summary>
        [DispId(1610809394)]
        public virtual extern bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// Value is typed as the PartLot interface, so any object implementing it can be passed,
        /// not only a PartLotClass.
        /// </summary>
        [DispId(1610809395)]
        public virtual extern void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] PartLot Value);

        [DispId(1610809396)]
        public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] PartLot Value);

        [DispId(1610809397)]
        public virtual extern bool GotoRec([In] int Index);

        [DispId(1610809398)]
        public virtual extern bool FirstRec();

        [DispId(1610809399)]
        public virtual extern bool NextRec();

        [DispId(1610809400)]
        public virtual extern bool PrevRec();

        [DispId(1610809401)]
        public virtual extern bool LastRec();
    }
}
