#pragma warning disable CS0108 // member hides inherited member; missing new keyword
#pragma warning disable CS0114 // member hides inherited member; missing override keyword
#pragma warning disable CS0660 // Type defines operator == or operator != but does not override Object.Equals
#pragma warning disable CS0661 // Type defines operator == or operator != but does not override Object.GetHashCode
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member

namespace BelviMex.Interop.quameTo
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// Record interface whose methods carry dispatch ids 0x6003001A to 0x60030029; _DeptInf and
    /// _DescDat reuse the same ids for the same methods. Because no InterfaceType attribute is
    /// given, the runtime treats it as dual, so vtable slots follow IUnknown and IDispatch in the
    /// order members are declared here. Reordering, inserting or removing a member shifts every
    /// later slot.
    /// </summary>
    [Guid("91C21357-BEB8-4D67-AD42-DC680A85442F")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface _DefDat
    {
        /// <summary>
        /// The first declared member, so it takes the first slot after the IDispatch methods; the
        /// methods must keep this order for the vtable to match.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001A)]
        void Clear();
        
        /// <summary>
        /// The enum crosses as a 4-byte integer, so the COM side sees the raw numeric value of the
        /// SQLFlagConstants member passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001B)]
        void InitializeFlags([In()] [MarshalAs(UnmanagedType.I4)] SQLFlagConstants Value);
        
        /// <summary>
        /// Options is marked Optional with no default value, so a C# caller that omits it sends
        /// default(DatabaseAddConstants), the enum value 0. The bool result is whatever the COM
        /// method returns; no exception is raised here for a false result.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001C)]
        bool Add(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] DatabaseAddConstants Options);
        
        /// <summary>
        /// Same parameters as Add but a separate dispatch id (0x6003001D against 0x6003001C), so a
        /// late-bound caller reaches a different method. An omitted Options is likewise sent as 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001D)]
        bool AddBuffer(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001E)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001F)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030020)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Options here is a plain int rather than an enum; when omitted, C# sends 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030021)]
        bool Find(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] int Options);
        
        /// <summary>
        /// ListToFill crosses as an IDispatch pointer, so whatever object is passed must be
        /// reachable through IDispatch on the COM side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030022)]
        bool FillList(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// The argument is another _DefDat-shaped record passed as an interface pointer; UpdateRec
        /// and AddRec take the same record type as the object they are called on.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030023)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] DefDat Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030024)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] DefDat Value);
        
        /// <summary>
        /// Index is sent as a 4-byte integer. The bool result comes back from the COM method;
        /// nothing here checks the range of Index.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030025)]
        bool GotoRec([In()] [MarshalAs(UnmanagedType.I4)] int Index);
        
        /// <summary>
        /// FirstRec, NextRec, PrevRec and LastRec take no arguments and each return a bool from the
        /// COM side. They act on the object's own position, so several objects can keep separate
        /// positions.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030026)]
        bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030027)]
        bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030028)]
        bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030029)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants AbbrFlag { get; set; }
        /// <summary>
        /// Buffer has no matching Flag property, unlike the named record fields that follow.
        /// </summary>
        int Buffer { get; set; }
        /// <summary>
        /// The only property in _DefDat with an explicit DispId; the same value appears on CountRec
        /// in _DefGrp, _DeptInf and _DescDat. There is no setter, and the getter returns a VARIANT
        /// that arrives as a boxed object, so callers must convert it themselves.
        /// </summary>
        [DispId(1745027072)]
        object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// DateTime with no MarshalAs crosses as an OLE Automation DATE, so values outside the DATE
        /// range cannot be passed.
        /// </summary>
        System.DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        /// <summary>
        /// Def, together with Val further down, appears only in _DefDat among these interfaces.
        /// </summary>
        int Def { get; set; }
        SQLFlagConstants DefFlag { get; set; }
        int Dfgp { get; set; }
        SQLFlagConstants DfgpFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        System.DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Fctr and Val cross as 8-byte doubles.
        /// </summary>
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants NameFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants TextFlag { get; set; }
        System.DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
        double Val { get; set; }
        SQLFlagConstants ValFlag { get; set; }
    }
    
    /// <summary>
    /// Same method set and order as _DefDat, but each dispatch id is two lower: Clear is 0x60030018
    /// instead of 0x6003001A, and LastRec is 0x60030027 instead of 0x60030029. Ids therefore cannot
    /// be copied between these interfaces.
    /// </summary>
    [Guid("CC8A2EB9-5EA7-4906-861F-EE0A1E864FE6")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface _DefGrp
    {
        /// <summary>
        /// Its vtable slot is the same as in _DefDat because the declaration order is the same;
        /// only its dispatch id differs.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030018)]
        void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030019)]
        void InitializeFlags([In()] [MarshalAs(UnmanagedType.I4)] SQLFlagConstants Value);
        
        /// <summary>
        /// As in _DefDat, an omitted Options is sent as the enum value 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001A)]
        bool Add(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001B)]
        bool AddBuffer(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001C)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001D)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001E)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001F)]
        bool Find(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] int Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030020)]
        bool FillList(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Takes a DefGrp, so records cannot be passed between record types through UpdateRec or
        /// AddRec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030021)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] DefGrp Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030022)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] DefGrp Value);
        
        /// <summary>
        /// Index crosses as a 4-byte integer, as in the other interfaces.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030023)]
        bool GotoRec([In()] [MarshalAs(UnmanagedType.I4)] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030024)]
        bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030025)]
        bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030026)]
        bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030027)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants AbbrFlag { get; set; }
        int Buffer { get; set; }
        /// <summary>
        /// Same DispId as CountRec in _DefDat; the interface ids differ, so the two do not collide.
        /// </summary>
        [DispId(1745027072)]
        object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        System.DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        /// <summary>
        /// _DefGrp keeps the Dfgp pair from _DefDat but has no Def or Val property, so its property
        /// slots after Dfgp differ from those in _DefDat.
        /// </summary>
        int Dfgp { get; set; }
        SQLFlagConstants DfgpFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        System.DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants NameFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants TextFlag { get; set; }
        System.DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }
    
    /// <summary>
    /// Method dispatch ids here are four lower than in _DefDat: Clear is 0x60030016, LastRec
    /// 0x60030025. The property list is smaller: no string or double fields and no CountRec, only
    /// integer and date fields with their Flag partners, plus Buffer.
    /// </summary>
    [Guid("3EB8F9AD-DB7D-4078-B399-DE3B60118DF8")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface _DefOpp
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030016)]
        void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030017)]
        void InitializeFlags([In()] [MarshalAs(UnmanagedType.I4)] SQLFlagConstants Value);
        
        /// <summary>
        /// An omitted Options is sent as 0 here too.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030018)]
        bool Add(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030019)]
        bool AddBuffer(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001A)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001B)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001C)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// An omitted integer Options is sent as 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001D)]
        bool Find(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] int Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001E)]
        bool FillList(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Takes a DefOpp record; the argument type, like the dispatch id, is specific to this
        /// interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001F)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] DefOpp Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030020)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] DefOpp Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030021)]
        bool GotoRec([In()] [MarshalAs(UnmanagedType.I4)] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030022)]
        bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030023)]
        bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030024)]
        bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030025)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Buffer { get; set; }
        /// <summary>
        /// Crtm, Edtm and Trtm cross as OLE Automation DATE values.
        /// </summary>
        System.DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        /// <summary>
        /// Dfop, Opps, Part and Test are 4-byte integers, each followed by its own SQLFlagConstants
        /// partner.
        /// </summary>
        int Dfop { get; set; }
        SQLFlagConstants DfopFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        System.DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        int Opps { get; set; }
        SQLFlagConstants OppsFlag { get; set; }
        int Part { get; set; }
        SQLFlagConstants PartFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        int Test { get; set; }
        SQLFlagConstants TestFlag { get; set; }
        System.DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }
    
    /// <summary>
    /// Method dispatch ids match _DefDat exactly, 0x6003001A to 0x60030029. Unlike _DefDat, every
    /// property here carries an explicit DispId, so late-bound access does not depend on name
    /// lookup.
    /// </summary>
    [Guid("5E26FC17-C97F-436D-8F04-3ABA3701149E")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface _DeptInf
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001A)]
        void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001B)]
        void InitializeFlags([In()] [MarshalAs(UnmanagedType.I4)] SQLFlagConstants Value);
        
        /// <summary>
        /// An omitted Options is sent as 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001C)]
        bool Add(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001D)]
        bool AddBuffer(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001E)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001F)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030020)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030021)]
        bool Find(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] int Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030022)]
        bool FillList(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Takes a DeptInf record as an interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030023)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] DeptInf Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030024)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] DeptInf Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030025)]
        bool GotoRec([In()] [MarshalAs(UnmanagedType.I4)] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030026)]
        bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030027)]
        bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030028)]
        bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030029)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        [DispId(1745027082)]
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Each Flag property's DispId is one above its field's: Abbr 1745027082, AbbrFlag
        /// 1745027083.
        /// </summary>
        [DispId(1745027083)]
        SQLFlagConstants AbbrFlag { get; set; }
        /// <summary>
        /// Declared in alphabetical order, but DispIds are not in that order: Buffer is 1745027096
        /// while CountRec below is 1745027072. The vtable follows declaration order, so members
        /// must not be re-sorted by DispId.
        /// </summary>
        [DispId(1745027096)]
        int Buffer { get; set; }
        /// <summary>
        /// Read-only VARIANT, with the same DispId as in _DefDat and _DefGrp.
        /// </summary>
        [DispId(1745027072)]
        object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        [DispId(1745027092)]
        System.DateTime Crtm { get; set; }
        [DispId(1745027093)]
        SQLFlagConstants CrtmFlag { get; set; }
        /// <summary>
        /// Dept and DeptFlag take 1745027094 and 1745027095, ids that the Desc pair reuses in
        /// _DescDat.
        /// </summary>
        [DispId(1745027094)]
        int Dept { get; set; }
        [DispId(1745027095)]
        SQLFlagConstants DeptFlag { get; set; }
        [DispId(1745027076)]
        int Dsbl { get; set; }
        [DispId(1745027077)]
        SQLFlagConstants DsblFlag { get; set; }
        [DispId(1745027090)]
        System.DateTime Edtm { get; set; }
        [DispId(1745027091)]
        SQLFlagConstants EdtmFlag { get; set; }
        [DispId(1745027080)]
        double Fctr { get; set; }
        [DispId(1745027081)]
        SQLFlagConstants FctrFlag { get; set; }
        [DispId(1745027086)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027087)]
        SQLFlagConstants NameFlag { get; set; }
        [DispId(1745027074)]
        int Rfc { get; set; }
        [DispId(1745027075)]
        SQLFlagConstants RfcFlag { get; set; }
        /// <summary>
        /// Site uses 1745027088 and 1745027089; in _DescDat, Dsgp holds those ids.
        /// </summary>
        [DispId(1745027088)]
        int Site { get; set; }
        [DispId(1745027089)]
        SQLFlagConstants SiteFlag { get; set; }
        [DispId(1745027084)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027085)]
        SQLFlagConstants TextFlag { get; set; }
        /// <summary>
        /// Trtm and TrtmFlag use 1745027114 and 1745027115, apart from the run 1745027072 to
        /// 1745027096 that the other properties use.
        /// </summary>
        [DispId(1745027114)]
        System.DateTime Trtm { get; set; }
        [DispId(1745027115)]
        SQLFlagConstants TrtmFlag { get; set; }
        [DispId(1745027078)]
        int User { get; set; }
        [DispId(1745027079)]
        SQLFlagConstants UserFlag { get; set; }
    }
    
    /// <summary>
    /// Same method dispatch ids as _DefDat and _DeptInf. Its property DispIds match _DeptInf name
    /// for name, except that Desc and Dsgp hold the ids that Dept and Site hold there.
    /// </summary>
    [Guid("8B44A3A4-E3DD-4F58-9408-746FE6270F8E")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface _DescDat
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001A)]
        void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001B)]
        void InitializeFlags([In()] [MarshalAs(UnmanagedType.I4)] SQLFlagConstants Value);
        
        /// <summary>
        /// As elsewhere, an omitted Options is sent as 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001C)]
        bool Add(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001D)]
        bool AddBuffer(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001E)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001F)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030020)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030021)]
        bool Find(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] int Options);
        
        /// <summary>
        /// ListToFill is again passed as an IDispatch pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030022)]
        bool FillList(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Takes a DescDat record; the parameter type is the only part of this signature that
        /// differs from the other interfaces.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030023)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] DescDat Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030024)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] DescDat Value);
        
        /// <summary>
        /// Index crosses as a 4-byte integer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030025)]
        bool GotoRec([In()] [MarshalAs(UnmanagedType.I4)] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030026)]
        bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030027)]
        bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030028)]
        bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030029)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        [DispId(1745027082)]
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027083)]
        SQLFlagConstants AbbrFlag { get; set; }
        [DispId(1745027096)]
        int Buffer { get; set; }
        [DispId(1745027072)]
        object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        [DispId(1745027092)]
        System.DateTime Crtm { get; set; }
        [DispId(1745027093)]
        SQLFlagConstants CrtmFlag { get; set; }
        /// <summary>
        /// Desc shares DispIds 1745027094 and 1745027095 with Dept in _DeptInf; since the interface
        /// ids differ, late-bound calls do not mix them up.
        /// </summary>
        [DispId(1745027094)]
        int Desc { get; set; }
        [DispId(1745027095)]
        SQLFlagConstants DescFlag { get; set; }
        [DispId(1745027076)]
        int Dsbl { get; set; }
        [DispId(1745027077)]
        SQLFlagConstants DsblFlag { get; set; }
        /// <summary>
        /// Dsgp comes before Edtm in declaration order, though its DispId 1745027088 is lower than
        /// Edtm's 1745027090 and higher than Name's 1745027086.
        /// </summary>
        [DispId(1745027088)]
        int Dsgp { get; set; }
        [DispId(1745027089)]
        SQLFlagConstants DsgpFlag { get; set; }
        [DispId(1745027090)]
        System.DateTime Edtm { get; set; }
        [DispId(1745027091)]
        SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Fctr crosses as an 8-byte double, with FctrFlag at the next id.
        /// </summary>
        [DispId(1745027080)]
        double Fctr { get; set; }
        [DispId(1745027081)]
        SQLFlagConstants FctrFlag { get; set; }
        [DispId(1745027086)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027087)]
        SQLFlagConstants NameFlag { get; set; }
        [DispId(1745027074)]
        int Rfc { get; set; }
        [DispId(1745027075)]
        SQLFlagConstants RfcFlag { get; set; }
        [DispId(1745027084)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027085)]
        SQLFlagConstants TextFlag { get; set; }
        /// <summary>
        /// Trtm again uses the ids outside the main run, 1745027114 and 1745027115, the same as in
        /// _DeptInf.
        /// </summary>
        [DispId(1745027114)]
        System.DateTime Trtm { get; set; }
        [DispId(1745027115)]
        SQLFlagConstants TrtmFlag { get; set; }
        /// <summary>
        /// User and UserFlag are the last two declared members, so they take the final vtable slots
        /// of this interface.
        /// </summary>
        [DispId(1745027078)]
        int User { get; set; }
        [DispId(1745027079)]
        SQLFlagConstants UserFlag { get; set; }
    }
}
