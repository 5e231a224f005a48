/*
 * Declares managed wrappers for five COM classes: an operation record, three records each keyed by
 * Jbop, and a summary record. Each is a ComImport class whose Guid is the COM CLSID, so `new
 * JobOpClass()` and the like activate the registered COM object and throw a COMException if that
 * CLSID is not registered. Every method and property is extern with no managed body, and the
 * runtime forwards each call to the COM object. All five share one call pattern: set value
 * properties and their paired SQLFlagConstants flags, call Add, Edit, Delete or Find with a
 * Database, then step through records with FirstRec, NextRec, PrevRec, LastRec or GotoRec.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// TypeLibType value 2 is TypeLibTypeFlags.FCanCreate, so the class can be created directly.
    /// ClassInterfaceType.None means no class interface is generated, and callers reach the members
    /// through _JobOp and JobOp. The sixteen methods carry consecutive DispIds from 0x60030020 to
    /// 0x6003002f, one per method. They must keep matching the COM server's type library, or
    /// late-bound calls reach the wrong member or fail.
    /// </summary>
    [ComImport, TypeLibType((short)2), Guid("1FC03263-FBE9-4F1A-AF72-D34ECC274C5B"), 
     ClassInterface(ClassInterfaceType.None)]
    public class JobOpClass : _JobOp, JobOp
    {
        /// <summary>
        /// InternalCall together with extern leaves no IL body, so the runtime routes the call to
        /// the COM object behind this wrapper. Editing the signature changes how arguments are
        /// marshaled, not what the server does.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        public virtual extern void Clear();
        /// <summary>
        /// Takes the same SQLFlagConstants enum type that every ...Flag property below uses. The
        /// enum value crosses the COM boundary as its underlying integer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// DB is passed as a COM interface pointer to the Database object. Options carries
        /// [Optional] without a default value, so a C# caller may omit it, and the compiler then
        /// passes default(DatabaseAddConstants), which is 0. The bool result comes back from COM as
        /// a VARIANT_BOOL and is converted to bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        /// <summary>
        /// Has the same parameter shape as Add, including the optional Options argument that is 0
        /// when omitted. Its DispId is one higher than Add's.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        /// <summary>
        /// Edit, Delete and DeleteBuffer take only the Database, with no options argument. Each
        /// returns the server's VARIANT_BOOL converted to bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030026)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Options here is a plain int rather than DatabaseAddConstants. If the caller omits it, 0
        /// is passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030027)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        /// <summary>
        /// ListToFill is marshaled as IDispatch, so any object exposing IDispatch can be passed. A
        /// managed object passed here gets a COM-callable wrapper, and only what that wrapper
        /// exposes through IDispatch is reachable by the server.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030028)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Takes the JobOp coclass interface, so another JobOpClass instance or any other object
        /// implementing JobOp can be passed. UpdateRec and AddRec return nothing, so failures
        /// surface only as a COMException from a failing HRESULT.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030029)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] JobOp Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002a)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] JobOp Value);
        /// <summary>
        /// Index is a 32-bit int passed by value. Its valid range and its base (zero or one) are
        /// set by the COM server, not by this wrapper.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002b)]
        public virtual extern bool GotoRec([In] int Index);
        /// <summary>
        /// FirstRec, NextRec, PrevRec and LastRec take no arguments and act on state held inside
        /// the COM object. Calls made through one instance therefore depend on the earlier calls
        /// made through that same instance.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002c)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002d)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002e)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002f)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Each value property below is paired with a ...Flag property of type SQLFlagConstants.
        /// Here Abbr pairs with AbbrFlag and Name with NameFlag. Renaming one half of a pair breaks
        /// the link callers rely on.
        /// </summary>
        public virtual extern SQLFlagConstants AbbrFlag { get; set; }
        /// <summary>
        /// Buffer is the only property in each of the five classes that has no ...Flag companion.
        /// </summary>
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// DateTime properties marshal by default as the COM DATE type, which is a double. Values
        /// outside the range that type can represent raise an exception during conversion.
        /// </summary>
        public virtual extern DateTime Closed { get; set; }
        public virtual extern SQLFlagConstants ClosedFlag { get; set; }
        public virtual extern DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        public virtual extern int Jbop { get; set; }
        public virtual extern SQLFlagConstants JbopFlag { get; set; }
        public virtual extern int Job { get; set; }
        public virtual extern SQLFlagConstants JobFlag { get; set; }
        /// <summary>
        /// Abbr, Name and Text are this class's only string properties. They marshal as BSTR in
        /// both directions, and the interop layer frees the BSTR the server returns after copying
        /// it.
        /// </summary>
        public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants NameFlag { get; set; }
        public virtual extern DateTime Opened { get; set; }
        public virtual extern SQLFlagConstants OpenedFlag { get; set; }
        public virtual extern int Opno { get; set; }
        public virtual extern SQLFlagConstants OpnoFlag { get; set; }
        public virtual extern int Part { get; set; }
        public virtual extern SQLFlagConstants PartFlag { get; set; }
        public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants TextFlag { get; set; }
        public virtual extern DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }

    /// <summary>
    /// This class has the same sixteen method names as JobOpClass, but its DispIds run from
    /// 0x60030014 to 0x60030023. For example, FirstRec here is 0x60030020, which is Clear's DispId
    /// in JobOpClass. That causes no clash, because a DispId is resolved only within the interface
    /// it is called through.
    /// </summary>
    [ComImport, TypeLibType((short)2), ClassInterface(ClassInterfaceType.None), 
     Guid("9D2E068E-30D1-4203-89B2-D0832BA4A5B8")]
    public class JobOpDscClass : _JobOpDsc, JobOpDsc
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030014)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec here take JobOpDsc rather than JobOp. An instance of one record
        /// class cannot be passed to another class's UpdateRec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] JobOpDsc Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] JobOpDsc Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        public virtual extern bool GotoRec([In] int Index);
        /// <summary>
        /// The attribute order differs from the neighbouring lines but has no effect; only the
        /// DispId value matters.
        /// </summary>
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern int Buffer { get; set; }
        public virtual extern DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        /// <summary>
        /// Desc and Jods, with their flags, are the only members that set this class apart from
        /// JobOpLotClass and JobOpPrcsClass. Those two classes have the same DispIds and the same
        /// shared properties: Buffer, Crtm, Dsbl, Edtm, Jbop, Rfc, Trtm and User.
        /// </summary>
        public virtual extern int Desc { get; set; }
        public virtual extern SQLFlagConstants DescFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Jbop is an int that appears in JobOpClass and in all three of the records that follow
        /// it.
        /// </summary>
        public virtual extern int Jbop { get; set; }
        public virtual extern SQLFlagConstants JbopFlag { get; set; }
        public virtual extern int Jods { get; set; }
        public virtual extern SQLFlagConstants JodsFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        public virtual extern DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }

    /// <summary>
    /// The DispIds here match JobOpDscClass member for member, from 0x60030014 for Clear to
    /// 0x60030023 for LastRec. Each still applies only through _JobOpLot and JobOpLot.
    /// </summary>
    [ComImport, TypeLibType((short)2), Guid("5DDA32B4-04ED-4DB3-BF70-99AE65C251E9"), 
     ClassInterface(ClassInterfaceType.None)]
    public class JobOpLotClass : _JobOpLot, JobOpLot
    {
        [DispId(0x60030014), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001b), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Takes JobOpLot, so only objects implementing that interface are accepted.
        /// </summary>
        [DispId(0x6003001d), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] JobOpLot Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] JobOpLot Value);
        [DispId(0x6003001f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        public virtual extern bool FirstRec();
        [DispId(0x60030021), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        [DispId(0x60030022), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern int Buffer { get; set; }
        public virtual extern DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        public virtual extern int Jbop { get; set; }
        public virtual extern SQLFlagConstants JbopFlag { get; set; }
        /// <summary>
        /// Jolt and Lot replace the Desc and Jods pair of JobOpDscClass. The rest of the property
        /// set is the same.
        /// </summary>
        public virtual extern int Jolt { get; set; }
        public virtual extern SQLFlagConstants JoltFlag { get; set; }
        public virtual extern int Lot { get; set; }
        public virtual extern SQLFlagConstants LotFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        public virtual extern DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }

    /// <summary>
    /// Has the same method layout and DispId range as JobOpDscClass and JobOpLotClass, reached
    /// through _JobOpPrcs and JobOpPrcs.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("B925D695-EF8A-462F-BDF9-1F2490D037CC"), 
     TypeLibType((short)2)]
    public class JobOpPrcsClass : _JobOpPrcs, JobOpPrcs
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030014)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x60030018), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60030019), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take JobOpPrcs. Passing a JobOpLot or JobOpDsc object is rejected
        /// at compile time.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] JobOpPrcs Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] JobOpPrcs Value);
        [DispId(0x6003001f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        public virtual extern bool NextRec();
        [DispId(0x60030022), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern int Buffer { get; set; }
        public virtual extern DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        public virtual extern int Jbop { get; set; }
        public virtual extern SQLFlagConstants JbopFlag { get; set; }
        /// <summary>
        /// Jopr and Prcs are this class's two distinguishing ints. Each has its own Flag like the
        /// other value properties.
        /// </summary>
        public virtual extern int Jopr { get; set; }
        public virtual extern SQLFlagConstants JoprFlag { get; set; }
        public virtual extern int Prcs { get; set; }
        public virtual extern SQLFlagConstants PrcsFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        public virtual extern DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }

    /// <summary>
    /// The DispIds run from 0x6003003c to 0x6003004b, which is sixteen values for the sixteen
    /// methods. That range is the highest of the five classes. This class carries the largest
    /// property set here and is the only one with double-valued properties.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), Guid("A98FEFAB-DE37-4267-A1C6-AAA2E857BF8E"), 
     TypeLibType((short)2), ComImport]
    public class JobSumClass : _JobSum, JobSum
    {
        [DispId(0x6003003c), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003003d)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x6003003e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003003f)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x60030040), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030041)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030042)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030043)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [DispId(0x60030044), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Takes JobSum, following the same per-type rule as the other record classes.
        /// </summary>
        [DispId(0x60030045), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] JobSum Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030046)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] JobSum Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030047)]
        public virtual extern bool GotoRec([In] int Index);
        [DispId(0x60030048), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [DispId(0x60030049), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003004a)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003004b)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// Cnt, Evct, Oor, Oos, Size and Test are ints here. Each has a companion Flag, and the
        /// marshaler passes each as a 32-bit value.
        /// </summary>
        public virtual extern int Cnt { get; set; }
        public virtual extern SQLFlagConstants CntFlag { get; set; }
        public virtual extern DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        public virtual extern int Eflag { get; set; }
        public virtual extern SQLFlagConstants EflagFlag { get; set; }
        public virtual extern int Evct { get; set; }
        public virtual extern SQLFlagConstants EvctFlag { get; set; }
        public virtual extern DateTime Fntm { get; set; }
        public virtual extern SQLFlagConstants FntmFlag { get; set; }
        public virtual extern int Jbsm { get; set; }
        public virtual extern SQLFlagConstants JbsmFlag { get; set; }
        public virtual extern int Job { get; set; }
        public virtual extern SQLFlagConstants JobFlag { get; set; }
        /// <summary>
        /// Double properties such as Lrl pass through as 8-byte floating values with no conversion.
        /// NaN and infinities reach the server unchanged.
        /// </summary>
        public virtual extern double Lrl { get; set; }
        public virtual extern SQLFlagConstants LrlFlag { get; set; }
        public virtual extern double Lsl { get; set; }
        public virtual extern SQLFlagConstants LslFlag { get; set; }
        public virtual extern double Max { get; set; }
        public virtual extern SQLFlagConstants MaxFlag { get; set; }
        public virtual extern double Mean { get; set; }
        public virtual extern SQLFlagConstants MeanFlag { get; set; }
        public virtual extern double Min { get; set; }
        public virtual extern SQLFlagConstants MinFlag { get; set; }
        public virtual extern int Oor { get; set; }
        public virtual extern SQLFlagConstants OorFlag { get; set; }
        public virtual extern int Oos { get; set; }
        public virtual extern SQLFlagConstants OosFlag { get; set; }
        public virtual extern int Part { get; set; }
        public virtual extern SQLFlagConstants PartFlag { get; set; }
        public virtual extern double Pp { get; set; }
        public virtual extern SQLFlagConstants PpFlag { get; set; }
        public virtual extern double Ppk { get; set; }
        public virtual extern SQLFlagConstants PpkFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        public virtual extern int Size { get; set; }
        public virtual extern SQLFlagConstants SizeFlag { get; set; }
        public virtual extern double Sp { get; set; }
        public virtual extern SQLFlagConstants SpFlag { get; set; }
        /// <summary>
        /// Sttm and Fntm are this class's DateTime properties alongside Crtm, Edtm and Trtm. They
        /// are subject to the same DATE conversion as the other DateTime properties.
        /// </summary>
        public virtual extern DateTime Sttm { get; set; }
        public virtual extern SQLFlagConstants SttmFlag { get; set; }
        public virtual extern double Tar { get; set; }
        public virtual extern SQLFlagConstants TarFlag { get; set; }
        public virtual extern int Test { get; set; }
        public virtual extern SQLFlagConstants TestFlag { get; set; }
        public virtual extern DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern double Url { get; set; }
        public virtual extern SQLFlagConstants UrlFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
        /// <summary>
        /// Usl and UslFlag close the pairing rule: every value property except Buffer has exactly
        /// one matching Flag.
        /// </summary>
        public virtual extern double Usl { get; set; }
        public virtual extern SQLFlagConstants UslFlag { get; set; }
    }
}
