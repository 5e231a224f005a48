/*
 * Wraps a COM coclass chosen by its Guid, with the same method set as the other Part classes and
 * the widest set of fields. Every member is extern, so every call and property access runs in the
 * COM object. Database-taking methods and bool position methods sit beside field properties, and
 * almost every field has a SQLFlagConstants partner ending in Flag. UpdateRec and AddRec take
 * PartLot.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// ComImport means new creates the COM object by this Guid, and the extern members reach it
    /// through the runtime wrapper.
    /// </summary>
    [ComImport()]
    [Guid("F99AB0EF-09A8-4CB8-9D17-E7A74DDA23A2")]
    [TypeLibType(2)]
    [ClassInterface(ClassInterfaceType.None)]
    public class PartLotClass : _PartLot, PartLot {
        /// <summary>
        /// The DispIds run consecutively from Clear to LastRec. Late-bound calls find members by
        /// these numbers, so changing one sends those calls elsewhere.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809386)]
        public virtual extern void Clear();

        /// <summary>
        /// Value shares its SQLFlagConstants type with each Flag property below.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809387)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);

        /// <summary>
        /// DB is passed as a COM interface pointer. Options is marked Optional, so callers may omit
        /// it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809388)]
        public virtual extern bool Add(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809389)]
        public virtual extern bool AddBuffer(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809390)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809391)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809392)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// The optional Options here is an int rather than DatabaseAddConstants.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809393)]
        public virtual extern bool Find(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] int Options);

        /// <summary>
        /// ListToFill is marshaled as IDispatch, so it must be an object that exposes that
        /// interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809394)]
        public virtual extern bool FillList(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// UpdateRec and AddRec take another PartLot through its interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809395)]
        public virtual extern void UpdateRec(
            [In()] [MarshalAs(UnmanagedType.Interface)] PartLot Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809396)]
        public virtual extern void AddRec(
            [In()] [MarshalAs(UnmanagedType.Interface)] PartLot Value);

        /// <summary>
        /// GotoRec alone takes an argument, an int index; it and the other four position methods
        /// return bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809397)]
        public virtual extern bool GotoRec([In()] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809398)]
        public virtual extern bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809399)]
        public virtual extern bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809400)]
        public virtual extern bool PrevRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809401)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Abbr, Name and Text cross as BSTRs. Every field property has a SQLFlagConstants partner;
        /// Buffer and CountRec do not.
        /// </summary>
        public virtual extern SQLFlagConstants AbbrFlag { get; set; }
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// Ccpnt, Closed, Crtm, Ctest, Edtm, Hold, Rcpnt, Rtest and Trtm are DateTime values, so
        /// this class carries nine date fields, each marshaled as a COM DATE.
        /// </summary>
        public virtual extern DateTime Ccpnt { get; set; }
        public virtual extern SQLFlagConstants CcpntFlag { get; set; }
        public virtual extern DateTime Closed { get; set; }
        public virtual extern SQLFlagConstants ClosedFlag { get; set; }
        /// <summary>
        /// Cost, Fctr and Quantity are the three double fields.
        /// </summary>
        public virtual extern double Cost { get; set; }
        public virtual extern SQLFlagConstants CostFlag { get; set; }
        /// <summary>
        /// CountRec is read-only and the only property with its own DispId. Its VARIANT result
        /// arrives as object, so the boxed type must be checked.
        /// </summary>
        [DispId(1745027072)]
        public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        public virtual extern DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern DateTime Ctest { get; set; }
        public virtual extern SQLFlagConstants CtestFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        public virtual extern double Fctr { get; set; }
        public virtual extern SQLFlagConstants FctrFlag { get; set; }
        public virtual extern DateTime Hold { get; set; }
        public virtual extern SQLFlagConstants HoldFlag { get; set; }
        /// <summary>
        /// Lot and Part are int fields; PartDatClass and PartRevClass also have Part.
        /// </summary>
        public virtual extern int Lot { get; set; }
        public virtual extern SQLFlagConstants LotFlag { get; set; }
        public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants NameFlag { get; set; }
        public virtual extern int Part { get; set; }
        public virtual extern SQLFlagConstants PartFlag { get; set; }
        /// <summary>
        /// Prcs, Site, Size and Utyp are int fields that none of the other Part classes have.
        /// </summary>
        public virtual extern int Prcs { get; set; }
        public virtual extern SQLFlagConstants PrcsFlag { get; set; }
        public virtual extern double Quantity { get; set; }
        public virtual extern SQLFlagConstants QuantityFlag { get; set; }
        public virtual extern DateTime Rcpnt { get; set; }
        public virtual extern SQLFlagConstants RcpntFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        public virtual extern DateTime Rtest { get; set; }
        public virtual extern SQLFlagConstants RtestFlag { get; set; }
        /// <summary>
        /// Site and Size each have a Flag partner, like the other field properties.
        /// </summary>
        public virtual extern int Site { get; set; }
        public virtual extern SQLFlagConstants SiteFlag { get; set; }
        public virtual extern int Size { get; set; }
        public virtual extern SQLFlagConstants SizeFlag { get; set; }
        public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants TextFlag { get; set; }
        public virtual extern DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
        /// <summary>
        /// Utyp is the last int field, paired with UtypFlag.
        /// </summary>
        public virtual extern int Utyp { get; set; }
        public virtual extern SQLFlagConstants UtypFlag { get; set; }
    }
}
