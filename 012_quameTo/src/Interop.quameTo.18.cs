/*
 * Declares six imported COM interfaces so that managed code can call COM objects; no member has a
 * body, so each call goes through the runtime's wrapper into the native object. Three of them
 * (_DashOpt, _DashSecu and _DbInf) have the same 16 methods: Add, AddBuffer, Edit, Delete,
 * DeleteBuffer, Find and FillList each take a Database as DB, and GotoRec and the
 * First/Next/Prev/Last calls return bool. _Database holds the connection, login and privilege
 * calls, _DatabaseInformation passes one string each way, and _DatabaseManager works on tables
 * chosen by a TableConstants value. Declaration order fixes each member's vtable slot and each
 * DispId fixes its late-bound identity, so both must match the COM side.
 */
namespace BelviMex.Interop.quameTo {
    
    
    /// <summary>
    /// ComImport means the runtime never creates this type itself: an instance comes from casting a
    /// COM object, and the cast asks the object for the interface with this Guid, so a wrong Guid
    /// makes the cast throw InvalidCastException.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute(), 
        System.Runtime.InteropServices.GuidAttribute("B4B43AE9-8B40-46C5-82F9-BBB80C12A3B2"), 
        System.Runtime.InteropServices.TypeLibTypeAttribute(4304)]
    public interface _DashOpt {
        
        /// <summary>
        /// DispIds here run from 1610809368 up by one per member to LastRec, so the 16 members end
        /// at 1610809368 + 15 = 1610809383; a late-bound caller that looks up a name on the object
        /// still gets the number the object reports.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809368)]
        void Clear();
        
        /// <summary>
        /// Takes one SQLFlagConstants value in only; since the method returns void, the only way a
        /// failure reaches the caller is a COMException raised from a failing HRESULT.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809369)]
        void InitializeFlags([System.Runtime.InteropServices.InAttribute()] SQLFlagConstants Value);
        
        /// <summary>
        /// DB goes across as an interface pointer. Options carries OptionalAttribute, so a C#
        /// caller may leave it out, and the compiler then passes default(DatabaseAddConstants),
        /// whose underlying value is 0. The bool result is the method's return value, while a
        /// failing HRESULT is raised as an exception.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809370)]
        bool Add([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] DatabaseAddConstants Options);
        
        /// <summary>
        /// Same parameters and marshaling as Add, so a caller can switch between the two without
        /// changing its arguments.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809371)]
        bool AddBuffer([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] DatabaseAddConstants Options);
        
        /// <summary>
        /// Takes only DB, with no options, so any choice of record or behavior has to come from the
        /// object's own state or from DB.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809372)]
        bool Edit([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Delete and DeleteBuffer below have the same signature, so only the name and DispId pick
        /// which native method runs.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809373)]
        bool Delete([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809374)]
        bool DeleteBuffer([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Options here is a plain int rather than DatabaseAddConstants, so any int is accepted at
        /// compile time; leaving it out passes 0.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809375)]
        bool Find([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] int Options);
        
        /// <summary>
        /// ListToFill is marshaled as an IDispatch pointer, so the COM side can reach the list only
        /// through late-bound calls on it.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809376)]
        bool FillList([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Value is typed as DashOpt and crosses as an interface pointer, so the object passed must
        /// be a COM object or wrapper that gives out that interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809377)]
        void UpdateRec([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] DashOpt Value);
        
        /// <summary>
        /// Same parameter rules as UpdateRec; it returns nothing, so success shows only as the
        /// absence of an exception.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809378)]
        void AddRec([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] DashOpt Value);
        
        /// <summary>
        /// Index is a 32-bit int passed in by value; the bool result comes back from the COM side,
        /// and no range check happens on the managed side.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809379)]
        bool GotoRec([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// FirstRec, NextRec, PrevRec and LastRec take no arguments, so whatever position they use
        /// lives inside the COM object between calls.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809380)]
        bool FirstRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809381)]
        bool NextRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809382)]
        bool PrevRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809383)]
        bool LastRec();
    }
    
    /// <summary>
    /// Same 16 methods as _DashOpt, but with its own Guid and with UpdateRec and AddRec taking
    /// DashSecu; a DashOpt interface cannot be cast to this one or used in its place.
    /// </summary>
    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.Guid("A6833EF6-2B40-4386-A2CE-7395EE2E1813")]
    [System.Runtime.InteropServices.TypeLibType((short)4304)]
    public interface _DashSecu {
        /// <summary>
        /// DispIds here start at 1610809364 and rise by one to LastRec at 1610809379; they overlap
        /// _DashOpt's numbers, which is allowed because each interface resolves its own ids.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809364)]
        void Clear();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809365)]
        void InitializeFlags([System.Runtime.InteropServices.InAttribute()] SQLFlagConstants Value);
        
        /// <summary>
        /// Omitting Options passes 0, as in _DashOpt.Add.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809366)]
        bool Add([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] DatabaseAddConstants Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809367)]
        bool AddBuffer([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] DatabaseAddConstants Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809368)]
        bool Edit([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809369)]
        bool Delete([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809370)]
        bool DeleteBuffer([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Options is a plain int here too; leaving it out passes 0.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809371)]
        bool Find([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] int Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809372)]
        bool FillList([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Value must give out DashSecu; passing a DashOpt object compiles only if its static type
        /// matches, and fails in the cast otherwise.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809373)]
        void UpdateRec([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] DashSecu Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809374)]
        void AddRec([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] DashSecu Value);
        
        /// <summary>
        /// Index is passed in as a 32-bit int with no managed range check.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809375)]
        bool GotoRec([System.Runtime.InteropServices.InAttribute()] int Index);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809376)]
        bool FirstRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809377)]
        bool NextRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809378)]
        bool PrevRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809379)]
        bool LastRec();
    }
    
    /// <summary>
    /// Connection and identity members; the record interfaces above take an object of type Database
    /// as DB.
    /// </summary>
    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.Guid("BA462731-FBF1-4D34-A6B2-72A8BE7E6C76")]
    [System.Runtime.InteropServices.TypeLibType((short)4304)]
    public interface _Database {
        /// <summary>
        /// OwnerForm crosses as IDispatch. Prompt has a C# default of true, so a call that passes
        /// only the first two arguments sends Prompt = true. DispIds in this interface are not
        /// contiguous (1610809355, 1610809358, 1610809360, ...), so a new member's number cannot be
        /// inferred from its neighbors.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809355)]
        bool HasPrivilege([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object OwnerForm, [System.Runtime.InteropServices.InAttribute()] SecurityPrivilegeTypes Privilege, [System.Runtime.InteropServices.InAttribute()] bool Prompt=true);
        
        /// <summary>
        /// hWnd crosses as a VARIANT passed by reference in both directions, so the COM side may
        /// replace the caller's value, and the caller's variable holds whatever comes back. The
        /// result is also a VARIANT, surfaced as object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809358)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)]
        object Authenticate([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OutAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object hWnd);
        
        /// <summary>
        /// Both arguments are optional ints, so Connect() sends Options = 0 and hWndOwner = 0; a
        /// window handle must fit in 32 bits to be passed here.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809360)]
        bool Connect([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] int Options, [System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] int hWndOwner);
        
        /// <summary>
        /// Returns a bool from the COM side; like the other methods, a failing HRESULT is raised as
        /// an exception instead.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809361)]
        bool Disconnect();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809365)]
        void About();
        
        /// <summary>
        /// The same enum type goes in and comes back.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809366)]
        DatabaseAccessErrorConstants PostErrors([System.Runtime.InteropServices.InAttribute()] DatabaseAccessErrorConstants Value);
        
        /// <summary>
        /// Returns an IDispatch pointer as object; without a specific interface to cast to, callers
        /// reach its members late-bound, for example through dynamic.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809369)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        object MyEmplInf();
        
        /// <summary>
        /// RFCID is required; hWnd is optional and defaults to 0 when omitted.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809370)]
        bool RFCSet([System.Runtime.InteropServices.InAttribute()] int RFCID, [System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] int hWnd);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809371)]
        void RFCClear();
        
        /// <summary>
        /// Reconnect is optional, so CheckConnection() passes false.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809372)]
        bool CheckConnection([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] bool Reconnect);
        
        /// <summary>
        /// Initialize and Dispose are ordinary COM methods on the interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809374)]
        void Initialize();
        
        /// <summary>
        /// _Database does not derive from IDisposable, so a using statement cannot call this
        /// Dispose, and calling it does not release the runtime wrapper around the COM object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809376)]
        void Dispose();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809377)]
        bool IsAuthenticated();
        
        /// <summary>
        /// MyNetInf and MyWkstInf return IDispatch as object, like MyEmplInf.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809383)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        object MyNetInf();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809384)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        object MyWkstInf();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        [System.Runtime.InteropServices.DispId(1745027080)]
        string DSN { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        /// <summary>
        /// Read-only: only a get accessor, so it takes one vtable slot, while DSN and UserName each
        /// take two, get before set, in the order they are declared.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027082)]
        bool IsConnected { get; }
        /// <summary>
        /// The string is marshaled as a BSTR both ways; a null string goes across as a null BSTR.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027078)]
        string UserName { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
    }
    
    /// <summary>
    /// Two members, each passing one string as a BSTR: GetData returns it and SetData takes it in.
    /// </summary>
    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.Guid("2E0ADE8A-6A78-4C9E-A458-B6E0F2BF67DC")]
    [System.Runtime.InteropServices.TypeLibType((short)4304)]
    public interface _DatabaseInformation {
        /// <summary>
        /// DispIds 1610809350 and 1610809351 are used only for late-bound calls; managed calls on
        /// this interface go through the vtable slots in this order.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809350)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetData();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809351)]
        void SetData([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Value);
    }
    
    /// <summary>
    /// Thirteen table-level methods with DispIds from 1610809344 to 1610809356 (1610809344 + 12),
    /// one per member in declaration order.
    /// </summary>
    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.Guid("6147B726-C26A-47A7-9E3A-EE92E3A447A9")]
    [System.Runtime.InteropServices.TypeLibType((short)4304)]
    public interface _DatabaseManager {
        /// <summary>
        /// Code is optional; AccessCode() passes 0.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809344)]
        bool AccessCode([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] int Code);
        
        /// <summary>
        /// Picks a table through TableConstants and returns an int from the COM side.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809345)]
        int BuildOrder([System.Runtime.InteropServices.InAttribute()] TableConstants TableIndex);
        
        /// <summary>
        /// Every hWnd in this interface is an optional 32-bit int, so calling any of these without
        /// it sends 0.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809346)]
        bool ClearTables([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] int hWnd);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809347)]
        bool CreateIndexes([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] int hWnd);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809348)]
        bool CreateTables([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] int hWnd);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809349)]
        bool CreateDefaultAlarmRules([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] int hWnd);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809350)]
        bool DropIndexes([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] int hWnd);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809351)]
        bool DropTables([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] int hWnd);
        
        /// <summary>
        /// The returned interface pointer is wrapped as TableDefinition; if the COM object does not
        /// give out that interface, the call fails with an exception.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809352)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        TableDefinition GetTableDefinition([System.Runtime.InteropServices.InAttribute()] TableConstants TableIndex);
        
        /// <summary>
        /// Field is a plain int naming one field of the table chosen by TableIndex; there is no
        /// managed check that it is in range.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809353)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        FieldDefinition GetFieldDefinition([System.Runtime.InteropServices.InAttribute()] TableConstants TableIndex, [System.Runtime.InteropServices.InAttribute()] int Field);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809354)]
        bool InitializeEventTables([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] int hWnd);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809355)]
        bool InitializeSubgroupTables([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] int hWnd);
        
        /// <summary>
        /// Path is marshaled as a BSTR, and hWnd is optional and defaults to 0.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809356)]
        bool LoadTable([System.Runtime.InteropServices.InAttribute()] TableConstants TableIndex, [System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Path, [System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] int hWnd);
    }
    
    /// <summary>
    /// Same 16 methods as _DashOpt, followed by record properties; UpdateRec and AddRec take DbInf.
    /// </summary>
    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.Guid("1AEA5E32-FB1E-4573-A709-A612E61525AA")]
    [System.Runtime.InteropServices.TypeLibType((short)4304)]
    public interface _DbInf {
        /// <summary>
        /// DispIds run from 1610809374 to 1610809389 for the methods; the properties after LastRec
        /// have none declared.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809374)]
        void Clear();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809375)]
        void InitializeFlags([System.Runtime.InteropServices.InAttribute()] SQLFlagConstants Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809376)]
        bool Add([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] DatabaseAddConstants Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809377)]
        bool AddBuffer([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] DatabaseAddConstants Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809378)]
        bool Edit([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809379)]
        bool Delete([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809380)]
        bool DeleteBuffer([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809381)]
        bool Find([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()] int Options);
        
        /// <summary>
        /// ListToFill is passed as IDispatch, as in the other record interfaces.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809382)]
        bool FillList([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809383)]
        void UpdateRec([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] DbInf Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809384)]
        void AddRec([System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] DbInf Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809385)]
        bool GotoRec([System.Runtime.InteropServices.InAttribute()] int Index);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809386)]
        bool FirstRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809387)]
        bool NextRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809388)]
        bool PrevRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809389)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Buffer { get; set; }
        /// <summary>
        /// These properties have no DispId, so managed calls reach them only through their vtable
        /// slots after LastRec, one slot per accessor in declaration order; inserting a property
        /// above any of them shifts every later slot.
        /// </summary>
        string Str1 { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        /// <summary>
        /// Each Flag property has the SQLFlagConstants type and sits next to the value it names;
        /// Buffer and Var3 have no Flag property.
        /// </summary>
        SQLFlagConstants Str1Flag { get; set; }
        string Str2 { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        SQLFlagConstants Str2Flag { get; set; }
        /// <summary>
        /// Typ and the Var properties are 32-bit ints with get and set, so each takes two slots.
        /// </summary>
        int Typ { get; set; }
        SQLFlagConstants TypFlag { get; set; }
        int Var1 { get; set; }
        SQLFlagConstants Var1Flag { get; set; }
        int Var2 { get; set; }
        SQLFlagConstants Var2Flag { get; set; }
        /// <summary>
        /// Var3 is followed directly by Var4, so its slots sit between Var2Flag and Var4.
        /// </summary>
        int Var3 { get; set; }
        int Var4 { get; set; }
        SQLFlagConstants Var4Flag { get; set; }
    }
}
