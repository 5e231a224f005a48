/*
 * Declares the COM shape of several record objects so that managed code can drive them through
 * calls the runtime routes to COM, with no C# bodies. Each interface has the same sixteen record
 * operations in the same order: clearing, flag setup, adding, editing, deleting, finding, list
 * filling, taking values from another record, and moving between records. Every interface except
 * _WidgetInf also declares typed field properties, and most of those have a companion
 * SQLFlagConstants property. The runtime treats these interfaces as dual, so C# calls use vtable
 * slots in declaration order, and member order is part of the contract.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// TypeLibType 0x10d0 combines the Hidden, Dual, NonExtensible and Dispatchable flags. With no
    /// InterfaceType attribute, the runtime binds C# calls to vtable slots after the IDispatch
    /// ones: the sixteen methods first, in this order, then the property accessors.
    /// </summary>
    [ComImport, TypeLibType(0x10d0), Guid("33699A58-CF06-4B32-B78F-BDE47DAFAD08")]
    public interface _SpecLim
    {
        /// <summary>
        /// Like every member marked InternalCall here, Clear has no managed body and the runtime
        /// forwards it to the COM object. No member uses PreserveSig, so a failing HRESULT reaches
        /// the caller as an exception.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003004a)]
        void Clear();
        /// <summary>
        /// The single value has the same enum type as each ...Flag property below, and no per-field
        /// argument exists, so this call cannot give different fields different values.
        /// </summary>
        [DispId(0x6003004b), MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// DB crosses as an interface pointer to the COM Database object. Options is [Optional]
        /// without a default value attribute, so a C# caller that leaves it out passes 0. The bool
        /// comes from a VARIANT_BOOL retval, so false is an ordinary result, distinct from a
        /// failure, which throws.
        /// </summary>
        [DispId(0x6003004c), MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        /// <summary>
        /// AddBuffer has the same parameter list and omitted-Options behaviour as Add, so swapping
        /// one call for the other compiles unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003004d)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        /// <summary>
        /// Edit, Delete and DeleteBuffer take only the Database pointer and no field values as
        /// arguments, and their bool results marshal the same way as Add's.
        /// </summary>
        [DispId(0x6003004e), MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003004f), MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x60030050), MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Unlike Add, Find's optional Options is a plain int rather than an enum, so any integer
        /// compiles, and leaving it out passes 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030051)]
        bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill is marshalled as IDispatch, so the COM side receives it only as a late-bound
        /// automation object. A managed object passed here reaches the COM side through a
        /// COM-callable wrapper.
        /// </summary>
        [DispId(0x60030052), MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take another SpecLim coclass reference as an interface pointer and
        /// return nothing, so their only failure signal is an exception.
        /// </summary>
        [DispId(0x60030053), MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SpecLim Value);
        [DispId(0x60030054), MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([MarshalAs(UnmanagedType.Interface), In] SpecLim Value);
        [DispId(0x60030055), MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In] int Index);
        /// <summary>
        /// FirstRec, NextRec, PrevRec and LastRec take no arguments, so anything they act on is
        /// state the COM object keeps between calls. Each reports only through a bool.
        /// </summary>
        [DispId(0x60030056), MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        [DispId(0x60030057), MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030058)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030059)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Aflag { get; set; }
        /// <summary>
        /// Each value property is followed by its SQLFlagConstants twin. Every read/write property
        /// takes two vtable slots, getter then setter, so inserting or moving one shifts every
        /// later slot.
        /// </summary>
        SQLFlagConstants AflagFlag { get; set; }
        /// <summary>
        /// Buffer has no Flag companion, unlike the value properties around it.
        /// </summary>
        int Buffer { get; set; }
        double Cp { get; set; }
        SQLFlagConstants CpFlag { get; set; }
        double Cpk { get; set; }
        SQLFlagConstants CpkFlag { get; set; }
        /// <summary>
        /// DateTime properties marshal as the OLE Automation DATE type by default, which carries no
        /// time zone. A value read back therefore has DateTimeKind.Unspecified.
        /// </summary>
        DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        int Eflag { get; set; }
        SQLFlagConstants EflagFlag { get; set; }
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        int Fit { get; set; }
        SQLFlagConstants FitFlag { get; set; }
        int Job { get; set; }
        SQLFlagConstants JobFlag { get; set; }
        double Lds { get; set; }
        SQLFlagConstants LdsFlag { get; set; }
        double Lgb { get; set; }
        SQLFlagConstants LgbFlag { get; set; }
        int Lot { get; set; }
        SQLFlagConstants LotFlag { get; set; }
        double Lrl { get; set; }
        SQLFlagConstants LrlFlag { get; set; }
        double Lsg { get; set; }
        SQLFlagConstants LsgFlag { get; set; }
        double Lsl { get; set; }
        SQLFlagConstants LslFlag { get; set; }
        int Ltyp { get; set; }
        SQLFlagConstants LtypFlag { get; set; }
        double Lwp { get; set; }
        SQLFlagConstants LwpFlag { get; set; }
        int Part { get; set; }
        SQLFlagConstants PartFlag { get; set; }
        double Pp { get; set; }
        SQLFlagConstants PpFlag { get; set; }
        double Ppk { get; set; }
        SQLFlagConstants PpkFlag { get; set; }
        int Prcs { get; set; }
        SQLFlagConstants PrcsFlag { get; set; }
        int Rev { get; set; }
        SQLFlagConstants RevFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        double Rrmar { get; set; }
        SQLFlagConstants RrmarFlag { get; set; }
        double Rrmax { get; set; }
        SQLFlagConstants RrmaxFlag { get; set; }
        int Scal { get; set; }
        SQLFlagConstants ScalFlag { get; set; }
        int Spec { get; set; }
        SQLFlagConstants SpecFlag { get; set; }
        double Tar { get; set; }
        SQLFlagConstants TarFlag { get; set; }
        int Test { get; set; }
        SQLFlagConstants TestFlag { get; set; }
        /// <summary>
        /// Text is marshalled as a BSTR in both directions, with the marshaller converting between
        /// it and a managed string. A null managed string goes across as a null BSTR.
        /// </summary>
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants TextFlag { get; set; }
        DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        double Uds { get; set; }
        SQLFlagConstants UdsFlag { get; set; }
        double Ugb { get; set; }
        SQLFlagConstants UgbFlag { get; set; }
        double Url { get; set; }
        SQLFlagConstants UrlFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
        double Usg { get; set; }
        SQLFlagConstants UsgFlag { get; set; }
        double Usl { get; set; }
        SQLFlagConstants UslFlag { get; set; }
        double Uwp { get; set; }
        SQLFlagConstants UwpFlag { get; set; }
    }

    /// <summary>
    /// _TestDat follows the _SpecLim pattern under its own GUID, with method DispIds running
    /// contiguously from 0x60030022 to 0x60030031. DispIds are scoped to one interface, so the
    /// overlaps with other interfaces here do not clash.
    /// </summary>
    [Guid("314C7AF2-3C40-4022-9B46-9E4F32D1D668"), TypeLibType(0x10d0), ComImport]
    public interface _TestDat
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        void Clear();
        [DispId(0x60030023), MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x60030024), MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x60030025), MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030026)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60030027), MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x60030028), MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60030029), MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002a)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        /// <summary>
        /// Takes the TestDat coclass type as the parameter, as in _SpecLim, rather than this
        /// _TestDat interface.
        /// </summary>
        [DispId(0x6003002b), MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface), In] TestDat Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002c)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] TestDat Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002d)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002e)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002f)]
        bool NextRec();
        [DispId(0x60030030), MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030031)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants AbbrFlag { get; set; }
        int Buffer { get; set; }
        /// <summary>
        /// 1745027072 is written in decimal and equals 0x68030000. CountRec is the only property
        /// here with an explicit DispId. Early-bound C# calls use its vtable position, not this
        /// number. It is read-only and returns a VARIANT converted to object, so the COM side
        /// decides its runtime type and callers must check or convert it.
        /// </summary>
        [DispId(1745027072)]
        object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        /// <summary>
        /// Dfgp sits between Crtm and Dsbl. Every member from here on therefore occupies a
        /// different slot than the same-named member in _TestGrp.
        /// </summary>
        int Dfgp { get; set; }
        SQLFlagConstants DfgpFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        int Mtyp { get; set; }
        SQLFlagConstants MtypFlag { get; set; }
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants NameFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        int Test { get; set; }
        SQLFlagConstants TestFlag { get; set; }
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants TextFlag { get; set; }
        DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int Tsgp { get; set; }
        SQLFlagConstants TsgpFlag { get; set; }
        int Typ { get; set; }
        SQLFlagConstants TypFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
        int Utyp { get; set; }
        SQLFlagConstants UtypFlag { get; set; }
    }

    /// <summary>
    /// _TestGrp shares _TestDat's record methods and a subset of its properties; Dfgp, Mtyp, Test,
    /// Typ and Utyp are absent. As a result, same-named properties sit at different vtable
    /// positions in the two interfaces. Its method DispIds, 0x60030018 to 0x60030027, are the same
    /// run that _UnitTyp uses.
    /// </summary>
    [Guid("4286D126-AD7B-43A1-83FA-5A3CFCF5CB59"), TypeLibType(0x10d0), ComImport]
    public interface _TestGrp
    {
        [DispId(0x60030018), MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x6003001c), MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x6003001e), MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001f), MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] int Options);
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// The DispId 0x60030021 names InitializeFlags in _WidgetInf, so a DispId only identifies a
        /// member together with the interface it belongs to.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] TestGrp Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        void AddRec([MarshalAs(UnmanagedType.Interface), In] TestGrp Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        bool NextRec();
        [DispId(0x60030026), MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030027)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants AbbrFlag { get; set; }
        int Buffer { get; set; }
        /// <summary>
        /// Same DispId and VARIANT return as _TestDat.CountRec. As a get-only property it takes one
        /// slot, while each read/write property around it takes two.
        /// </summary>
        [DispId(1745027072)]
        object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        /// <summary>
        /// Name and Abbr are BSTR strings marshalled the same way as Text.
        /// </summary>
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants NameFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants TextFlag { get; set; }
        DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int Tsgp { get; set; }
        SQLFlagConstants TsgpFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }

    /// <summary>
    /// _UnitTyp has the same record methods and DispId run as _TestGrp. Its properties match
    /// _TestGrp's except that it has no CountRec and has Utyp, declared after User, in place of
    /// Tsgp.
    /// </summary>
    [Guid("598F180F-20E9-49CC-8CB0-E7548B67718A"), TypeLibType(0x10d0), ComImport]
    public interface _UnitTyp
    {
        [DispId(0x60030018), MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x6003001a), MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x6003001b), MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x6003001c), MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x6003001d), MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001e), MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] int Options);
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take a UnitTyp coclass reference, so passing a different record
        /// type fails at compile time.
        /// </summary>
        [DispId(0x60030021), MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface), In] UnitTyp Value);
        [DispId(0x60030022), MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([MarshalAs(UnmanagedType.Interface), In] UnitTyp Value);
        [DispId(0x60030023), MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        bool NextRec();
        [DispId(0x60030026), MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030027)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants AbbrFlag { get; set; }
        int Buffer { get; set; }
        DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants NameFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants TextFlag { get; set; }
        DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
        /// <summary>
        /// Utyp is declared last, so its getter and setter are the final two slots of this
        /// interface.
        /// </summary>
        int Utyp { get; set; }
        SQLFlagConstants UtypFlag { get; set; }
    }

    /// <summary>
    /// _WidgetInf declares only the sixteen record methods, with DispIds 0x60030020 to 0x6003002f.
    /// A caller holding this interface can run the operations but can read or set no field through
    /// it.
    /// </summary>
    [Guid("EC17A670-5F13-4CA5-BFCD-042897171139"), ComImport, TypeLibType(0x10d0)]
    public interface _WidgetInf
    {
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        [DispId(0x60030021), MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x60030023), MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x60030025), MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030026)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Find is the eighth method in each interface in this namespace, so its vtable offset is
        /// the same in all five, and only the DispIds differ.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030027)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [DispId(0x60030028), MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take a WidgetInf coclass reference, matching the pattern of the
        /// other four interfaces.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030029)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] WidgetInf Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002a)]
        void AddRec([MarshalAs(UnmanagedType.Interface), In] WidgetInf Value);
        [DispId(0x6003002b), MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In] int Index);
        [DispId(0x6003002c), MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002d)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002e)]
        bool PrevRec();
        /// <summary>
        /// LastRec closes the method block. A new member added after it extends the vtable at the
        /// end and leaves every earlier slot in place, whereas an insertion above would move them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002f)]
        bool LastRec();
    }
}
