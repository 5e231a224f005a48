/*
 * Declares managed views of five COM record objects so that .NET code can call them through the
 * runtime's COM interop. Every interface shares one method set: resetting calls, data calls that
 * take a Database object, two calls that take another record object of the matching coclass, and
 * index-based record movement. All but _EmplPch then expose record fields as properties, most
 * paired with a SQLFlagConstants property named after the field plus Flag. No logic runs here; the
 * COM object does all the work, and these declarations only fix identity, dispatch ids and
 * marshaling.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// ComImport means no managed class implements this interface; it only describes a COM
    /// interface. The Guid is the interface id the runtime asks for in QueryInterface when a COM
    /// object is cast to _EmplInf, so changing it makes such casts fail. With no InterfaceType
    /// attribute the interface is treated as dual, so early-bound calls reach members by their
    /// declaration order after the IDispatch slots. Reordering, inserting or removing members
    /// shifts those slots and calls land on the wrong method.
    /// </summary>
    [Guid("81E4B50F-F1BF-40D5-8790-00058ECFBAE6")]
    [TypeLibType(4304)]
    [ComImport()]
    public interface _EmplInf
    {
        /// <summary>
        /// DispIds are used only when a call goes through IDispatch, and each interface has its own
        /// set. For example, 1610809372 is Clear here, while _EmplPch gives the same number to
        /// AddRec.
        /// </summary>
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        /// <summary>
        /// Takes one SQLFlagConstants value, the same type every Flag property in this interface
        /// uses.
        /// </summary>
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        /// <summary>
        /// Options carries [Optional], so C# callers may leave it out. The bool result crosses as
        /// the COM boolean type that interop uses by default for interface methods.
        /// </summary>
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        /// <summary>
        /// Has the same signature as Add but its own DispId and vtable slot, so the two cannot be
        /// swapped by position.
        /// </summary>
        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        /// <summary>
        /// Edit, Delete and DeleteBuffer take only the Database object and have no Options
        /// argument.
        /// </summary>
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Unlike Add and AddBuffer, Options here is a plain int rather than DatabaseAddConstants,
        /// so any value in the int range compiles.
        /// </summary>
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        /// <summary>
        /// ListToFill is passed as an IDispatch pointer, so the COM side can reach only the members
        /// that object exposes for late binding.
        /// </summary>
        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Takes the coclass type EmplInf, not this _EmplInf interface, so callers pass the COM
        /// record object itself.
        /// </summary>
        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplInf Value);
        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplInf Value);
        /// <summary>
        /// The index is a plain int, and the bool result reports the outcome through the same
        /// boolean marshaling as the other calls.
        /// </summary>
        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        [DispId(1610809386)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        [DispId(1610809387)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Buffer { get; set; }
        /// <summary>
        /// CountRec is read-only and marshaled as a VARIANT, so the runtime type of the returned
        /// object follows the VARIANT's type: an empty VARIANT comes back as null and a null
        /// VARIANT as DBNull.
        /// </summary>
        [DispId(1745027072)]
        object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// The COM date type arrives as DateTime in both directions.
        /// </summary>
        [DispId(1745027094)]
        DateTime Crtm { get; set; }
        [DispId(1745027095)]
        SQLFlagConstants CrtmFlag { get; set; }
        int Dept { get; set; }
        SQLFlagConstants DeptFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        [DispId(1745027092)]
        DateTime Edtm { get; set; }
        [DispId(1745027093)]
        SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// BStr marshaling applies separately to the getter's return value and the setter's
        /// parameter, so both carry the attribute.
        /// </summary>
        string Email { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants EmailFlag { get; set; }
        [DispId(1745027096)]
        int Empl { get; set; }
        [DispId(1745027097)]
        SQLFlagConstants EmplFlag { get; set; }
        [DispId(1745027086)]
        string Epid { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027087)]
        SQLFlagConstants EpidFlag { get; set; }
        /// <summary>
        /// Fctr is the only double field in this interface, and FctrFlag carries no DispId.
        /// </summary>
        [DispId(1745027080)]
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        [DispId(1745027088)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants NameFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        int Stat { get; set; }
        SQLFlagConstants StatFlag { get; set; }
        DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }

    /// <summary>
    /// Has the same method set as _EmplInf but declares no properties, and its DispIds start at
    /// 1610809362, ten lower than _EmplInf's. Its Guid identifies it as a separate COM interface,
    /// even though the members match.
    /// </summary>
    [Guid("29E3F0C1-3662-4E41-9E55-D88BFD809F27")]
    [TypeLibType(4304)]
    [ComImport()]
    public interface _EmplPch
    {
        [DispId(1610809362)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        [DispId(1610809363)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        [DispId(1610809364)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        [DispId(1610809365)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        [DispId(1610809366)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809367)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Takes the coclass EmplPch, so a record of another type cannot be passed here even though
        /// the signatures look alike.
        /// </summary>
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplPch Value);
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplPch Value);
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }

    /// <summary>
    /// Uses the same method layout as _EmplInf with DispIds shifted up by four, from 1610809376
    /// through 1610809391.
    /// </summary>
    [Guid("A5CEA6C8-AE69-4FE5-A337-8A4D521B981F")]
    [TypeLibType(4304)]
    [ComImport()]
    public interface _EmplSec
    {
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplSec Value);
        [DispId(1610809386)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplSec Value);
        [DispId(1610809387)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        [DispId(1610809388)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        [DispId(1610809389)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        [DispId(1610809390)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        [DispId(1610809391)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        [DispId(1745027088)]
        DateTime Actm { get; set; }
        [DispId(1745027089)]
        SQLFlagConstants ActmFlag { get; set; }
        /// <summary>
        /// Here Buffer has an explicit DispId, 1745027102, which differs from the Buffer DispIds in
        /// the other interfaces because each interface numbers its own members.
        /// </summary>
        [DispId(1745027102)]
        int Buffer { get; set; }
        [DispId(1745027090)]
        DateTime Chtm { get; set; }
        [DispId(1745027091)]
        SQLFlagConstants ChtmFlag { get; set; }
        /// <summary>
        /// Code and Pwd are BStr strings on both accessors, like the other string fields.
        /// </summary>
        [DispId(1745027094)]
        string Code { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027095)]
        SQLFlagConstants CodeFlag { get; set; }
        [DispId(1745027098)]
        DateTime Crtm { get; set; }
        [DispId(1745027099)]
        SQLFlagConstants CrtmFlag { get; set; }
        [DispId(1745027096)]
        DateTime Edtm { get; set; }
        [DispId(1745027097)]
        SQLFlagConstants EdtmFlag { get; set; }
        [DispId(1745027100)]
        int Empl { get; set; }
        [DispId(1745027101)]
        SQLFlagConstants EmplFlag { get; set; }
        /// <summary>
        /// Locked is a DateTime, not a bool, and it has its own LockedFlag.
        /// </summary>
        [DispId(1745027080)]
        DateTime Locked { get; set; }
        [DispId(1745027081)]
        SQLFlagConstants LockedFlag { get; set; }
        [DispId(1745027092)]
        string Pwd { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027093)]
        SQLFlagConstants PwdFlag { get; set; }
        /// <summary>
        /// Rtry is an int with its own flag, separate from the DateTime field Rttm below.
        /// </summary>
        [DispId(1745027084)]
        int Rtry { get; set; }
        [DispId(1745027085)]
        SQLFlagConstants RtryFlag { get; set; }
        [DispId(1745027082)]
        DateTime Rttm { get; set; }
        [DispId(1745027083)]
        SQLFlagConstants RttmFlag { get; set; }
        [DispId(1745027086)]
        int Secu { get; set; }
        [DispId(1745027087)]
        SQLFlagConstants SecuFlag { get; set; }
        /// <summary>
        /// Trtm's DispId pair, 1745027120 and 1745027121, lies outside the 1745027078 to 1745027102
        /// range of the other properties, so the ids are not a contiguous block.
        /// </summary>
        [DispId(1745027120)]
        DateTime Trtm { get; set; }
        [DispId(1745027121)]
        SQLFlagConstants TrtmFlag { get; set; }
        [DispId(1745027078)]
        int User { get; set; }
        [DispId(1745027079)]
        SQLFlagConstants UserFlag { get; set; }
    }

    /// <summary>
    /// Uses the same method DispIds as _EmplSec, which is allowed because DispIds belong to one
    /// interface. The two interfaces stay distinct through their Guids.
    /// </summary>
    [Guid("1814F710-AEC9-4FB4-8248-28E5388752C6")]
    [TypeLibType(4304)]
    [ComImport()]
    public interface _EmplXtr
    {
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplXtr Value);
        [DispId(1610809386)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplXtr Value);
        [DispId(1610809387)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        [DispId(1610809388)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        [DispId(1610809389)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        [DispId(1610809390)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        [DispId(1610809391)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        [DispId(1745027094)]
        int Empl { get; set; }
        [DispId(1745027095)]
        SQLFlagConstants EmplFlag { get; set; }
        /// <summary>
        /// Str1 is the one string field here, and it is marshaled as BStr in both directions.
        /// </summary>
        [DispId(1745027082)]
        string Str1 { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027083)]
        SQLFlagConstants Str1Flag { get; set; }
        [DispId(1745027092)]
        int Typ { get; set; }
        [DispId(1745027093)]
        SQLFlagConstants TypFlag { get; set; }
        /// <summary>
        /// Var1 and Var2 are int fields, each with its own flag property.
        /// </summary>
        [DispId(1745027090)]
        int Var1 { get; set; }
        [DispId(1745027091)]
        SQLFlagConstants Var1Flag { get; set; }
        [DispId(1745027088)]
        int Var2 { get; set; }
        [DispId(1745027089)]
        SQLFlagConstants Var2Flag { get; set; }
        /// <summary>
        /// Xtra has no paired Flag property, unlike every other field in this interface.
        /// </summary>
        [DispId(1745027100)]
        int Xtra { get; set; }
    }

    /// <summary>
    /// Uses the same method layout with DispIds from 1610809364 through 1610809379. Only Evnt among
    /// its fields has a Flag partner.
    /// </summary>
    [Guid("7931B64A-B9F8-437F-B797-1BDEBAD6180F")]
    [TypeLibType(4304)]
    [ComImport()]
    public interface _EvntCmt
    {
        [DispId(1610809364)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        [DispId(1610809365)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        [DispId(1610809366)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        [DispId(1610809367)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] EvntCmt Value);
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] EvntCmt Value);
        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        [DispId(1745027090)]
        int Buffer { get; set; }
        /// <summary>
        /// The COM property takes a Database argument, so C# exposes it as an indexer.
        /// IndexerName("Count") gives it the metadata name Count, and callers write obj[db]. The
        /// result is a VARIANT, so its runtime type depends on what the COM side returns.
        /// </summary>
        [DispId(1745027073)]
        [IndexerName("Count")]
        object this[[In, MarshalAs(UnmanagedType.Interface)] Database DB] { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// Crtm, Edtm, Empl and Note have no Flag properties in this interface.
        /// </summary>
        [DispId(1745027086)]
        DateTime Crtm { get; set; }
        [DispId(1745027084)]
        DateTime Edtm { get; set; }
        /// <summary>
        /// Empl is a string here but an int in the other interfaces, so copying it between record
        /// types needs an explicit conversion.
        /// </summary>
        [DispId(1745027082)]
        string Empl { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027088)]
        int Evnt { get; set; }
        [DispId(1745027089)]
        SQLFlagConstants EvntFlag { get; set; }
        /// <summary>
        /// Note is read and written as a BStr.
        /// </summary>
        [DispId(1745027080)]
        string Note { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    }
}
