/*
 * Declares a creatable COM record object whose members are all extern stubs: the runtime forwards
 * each call to the registered component, so no behaviour can be changed in this code. Seven
 * methods take a Database. Add, AddBuffer and Find also take an optional mode, FillList also takes
 * a list object, and Edit, Delete and DeleteBuffer take nothing else. Every data property except
 * Buffer and CountRec is paired with a SQLFlagConstants property named after it with Flag
 * appended.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// This is a coclass wrapper for job groups. Its ids run from 1610809368 for Clear to
    /// 1610809383 for LastRec.
    /// </summary>
    [Guid("4DA1EC65-09E1-4A46-8A7F-6505B6FC910B"), ClassInterface(ClassInterfaceType.None), TypeLibType(2), ComImport]
    public class JobGrpClass : _JobGrp, JobGrp
    {
        /// <summary>
        /// 1610809368 is Clear here, while the same number is Edit in JobDscClass and
        /// JobOpDscClass. Ids resolve only within this class's own interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809368)]
        public virtual extern void Clear();

        /// <summary>
        /// Takes one SQLFlagConstants value, the same enum type as each of the Flag properties
        /// declared further down.
        /// </summary>
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Options carries [Optional] with no default, so a C# caller that leaves it out passes
        /// default(DatabaseAddConstants), the enum's zero value; name a member explicitly when a
        /// particular mode is needed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809370)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

        /// <summary>
        /// Edit, Delete and DeleteBuffer take only the Database, passed as a COM interface pointer,
        /// so the component works on the same object the caller holds.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809372)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809373)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Options is an int here as well, so any value reaches the component.
        /// </summary>
        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);

        /// <summary>
        /// ListToFill is typed object but marshalled as IDispatch, so the component reaches it
        /// through late binding; a value that cannot be exposed as IDispatch makes the call fail.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809376)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// Only an object implementing JobGrp is accepted, so records of another kind cannot be
        /// passed in.
        /// </summary>
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] JobGrp Value);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809378)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] JobGrp Value);

        /// <summary>
        /// Index is a plain int passed by value; the signature sets no range on it, and the bool
        /// result is all the caller gets back.
        /// </summary>
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool GotoRec([In] int Index);

        /// <summary>
        /// FirstRec, NextRec, PrevRec and LastRec take no arguments, so whatever position they move
        /// is held by the component object and shared by every caller using this instance.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809380)]
        public virtual extern bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809381)]
        public virtual extern bool NextRec();

        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool PrevRec();

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809383)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants AbbrFlag { get; set; }
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// CountRec is read-only and marshalled as a VARIANT, so the boxed value's runtime type is
        /// chosen by the component; convert it, for example with Convert.ToInt32, rather than
        /// casting to one fixed type.
        /// </summary>
        [DispId(1745027072)]
        public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// DateTime properties cross COM as OLE Automation DATE values, a double count of days, so
        /// precision finer than a millisecond is not kept.
        /// </summary>
        public virtual extern DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        [DispId(1745027080)]
        public virtual extern double Fctr { get; set; }
        public virtual extern SQLFlagConstants FctrFlag { get; set; }
        /// <summary>
        /// Jbgp and JbgpFlag have consecutive DispIds, as do Name and NameFlag, which keeps each
        /// value next to its flag in the numbering.
        /// </summary>
        [DispId(1745027092)]
        public virtual extern int Jbgp { get; set; }
        [DispId(1745027093)]
        public virtual extern SQLFlagConstants JbgpFlag { get; set; }
        [DispId(1745027086)]
        public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027087)]
        public virtual extern SQLFlagConstants NameFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants TextFlag { get; set; }
        public virtual extern DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }
}
