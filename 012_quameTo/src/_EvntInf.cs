/*
 * Declares a COM-imported interface for one kind of record. It offers record operations against a
 * Database (add, buffered add, edit, delete, buffered delete, find), list filling, copy-in from
 * another record, and navigation. After these come paired field properties, each value followed by
 * an SQLFlagConstants flag. Members occupy vtable slots in the order declared, with each property
 * contributing a getter slot and then a setter slot. Inserting, removing or reordering any member
 * therefore shifts every later slot and sends early-bound calls to the wrong code.
 */
namespace BelviMex.Interop.quameTo {
    
    
    /// <summary>
    /// The GUID is the interface identifier the runtime queries on the COM object. It has to stay
    /// identical to the one the object reports, or every cast to this interface fails.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.GuidAttribute("188C4C18-5543-4FC3-BAE3-213AF78F3085")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4304)))]
    public interface _EvntInf {
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809390)]
        void Clear();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809391)]
        void InitializeFlags(SQLFlagConstants Value);
        
        /// <summary>
        /// Add and AddBuffer have identical signatures, so only the name picks the behaviour.
        /// Options is a DatabaseAddConstants value marked Optional; leaving it out in C# passes the
        /// enum's default, zero.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809392)]
        bool Add([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.OptionalAttribute()] DatabaseAddConstants Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809393)]
        bool AddBuffer([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.OptionalAttribute()] DatabaseAddConstants Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809394)]
        bool Edit([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809395)]
        bool Delete([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809396)]
        bool DeleteBuffer([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809397)]
        bool Find([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.OptionalAttribute()] int Options);
        
        /// <summary>
        /// ListToFill is marshalled as an IDispatch pointer. The object passed in must therefore be
        /// reachable through IDispatch, and the COM object fills it through that interface rather
        /// than through a typed list.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809398)]
        bool FillList([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// UpdateRec and AddRec take a whole EvntInf passed as a COM interface pointer. Values
        /// travel between two COM objects this way, rather than field by field through the
        /// properties below.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809399)]
        void UpdateRec([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] EvntInf Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809400)]
        void AddRec([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] EvntInf Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809401)]
        bool GotoRec(int Index);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809402)]
        bool FirstRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809403)]
        bool NextRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809404)]
        bool PrevRec();
        
        /// <summary>
        /// LastRec is the last method slot. The property block that follows starts its slots
        /// immediately after it, so any method added here would shift every property accessor.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809405)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        [System.Runtime.InteropServices.DispId(1745027092)]
        int Acc { get; set; }
        /// <summary>
        /// Flag properties are declared directly after the value they accompany. For Acc, its slots
        /// come after Acc's getter and setter and before Acem's.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027093)]
        SQLFlagConstants AccFlag { get; set; }
        [System.Runtime.InteropServices.DispId(1745027090)]
        int Acem { get; set; }
        [System.Runtime.InteropServices.DispId(1745027091)]
        SQLFlagConstants AcemFlag { get; set; }
        /// <summary>
        /// A DateTime property is marshalled as an OLE Automation DATE. Values are converted on
        /// each get and set rather than shared as .NET structures.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027088)]
        System.DateTime Actm { get; set; }
        [System.Runtime.InteropServices.DispId(1745027089)]
        SQLFlagConstants ActmFlag { get; set; }
        /// <summary>
        /// DispIds in this block do not follow declaration order; Buffer's DispId, for instance, is
        /// higher than those on either side of it. Calls by DispId are unaffected, but vtable calls
        /// use only the declared position.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027116)]
        int Buffer { get; set; }
        [System.Runtime.InteropServices.DispId(1745027086)]
        int Cac { get; set; }
        [System.Runtime.InteropServices.DispId(1745027087)]
        SQLFlagConstants CacFlag { get; set; }
        [System.Runtime.InteropServices.DispId(1745027084)]
        int Caem { get; set; }
        [System.Runtime.InteropServices.DispId(1745027085)]
        SQLFlagConstants CaemFlag { get; set; }
        [System.Runtime.InteropServices.DispId(1745027082)]
        System.DateTime Catm { get; set; }
        [System.Runtime.InteropServices.DispId(1745027083)]
        SQLFlagConstants CatmFlag { get; set; }
        [System.Runtime.InteropServices.DispId(1745027112)]
        System.DateTime Crtm { get; set; }
        [System.Runtime.InteropServices.DispId(1745027113)]
        SQLFlagConstants CrtmFlag { get; set; }
        [System.Runtime.InteropServices.DispId(1745027077)]
        SQLFlagConstants DsblFlag { get; set; }
        [System.Runtime.InteropServices.DispId(1745027110)]
        System.DateTime Edtm { get; set; }
        [System.Runtime.InteropServices.DispId(1745027111)]
        SQLFlagConstants EdtmFlag { get; set; }
        [System.Runtime.InteropServices.DispId(1745027104)]
        int Empl { get; set; }
        [System.Runtime.InteropServices.DispId(1745027105)]
        SQLFlagConstants EmplFlag { get; set; }
        [System.Runtime.InteropServices.DispId(1745027114)]
        int Evnt { get; set; }
        [System.Runtime.InteropServices.DispId(1745027115)]
        SQLFlagConstants EvntFlag { get; set; }
        [System.Runtime.InteropServices.DispId(1745027102)]
        System.DateTime Evtm { get; set; }
        [System.Runtime.InteropServices.DispId(1745027103)]
        SQLFlagConstants EvtmFlag { get; set; }
        [System.Runtime.InteropServices.DispId(1745027080)]
        int Flag { get; set; }
        [System.Runtime.InteropServices.DispId(1745027081)]
        SQLFlagConstants FlagFlag { get; set; }
        /// <summary>
        /// Name crosses the boundary as a BSTR in both directions, and unlike the neighbouring
        /// fields it has no companion flag property. Assigning null passes a null BSTR.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027106)]
        string Name { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        [System.Runtime.InteropServices.DispId(1745027098)]
        int Part { get; set; }
        [System.Runtime.InteropServices.DispId(1745027099)]
        SQLFlagConstants PartFlag { get; set; }
        [System.Runtime.InteropServices.DispId(1745027100)]
        int Prcs { get; set; }
        [System.Runtime.InteropServices.DispId(1745027101)]
        SQLFlagConstants PrcsFlag { get; set; }
        [System.Runtime.InteropServices.DispId(1745027075)]
        SQLFlagConstants RfcFlag { get; set; }
        [System.Runtime.InteropServices.DispId(1745027094)]
        System.DateTime Sgtm { get; set; }
        [System.Runtime.InteropServices.DispId(1745027095)]
        SQLFlagConstants SgtmFlag { get; set; }
        [System.Runtime.InteropServices.DispId(1745027096)]
        int Test { get; set; }
        [System.Runtime.InteropServices.DispId(1745027097)]
        SQLFlagConstants TestFlag { get; set; }
        [System.Runtime.InteropServices.DispId(1745027134)]
        System.DateTime Trtm { get; set; }
        [System.Runtime.InteropServices.DispId(1745027135)]
        SQLFlagConstants TrtmFlag { get; set; }
        [System.Runtime.InteropServices.DispId(1745027108)]
        int Typ { get; set; }
        [System.Runtime.InteropServices.DispId(1745027109)]
        SQLFlagConstants TypFlag { get; set; }
        /// <summary>
        /// User and UserFlag end the declaration, so a new member added at the end claims the slots
        /// after UserFlag's setter without moving any existing call.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027078)]
        int User { get; set; }
        [System.Runtime.InteropServices.DispId(1745027079)]
        SQLFlagConstants UserFlag { get; set; }
    }
}
