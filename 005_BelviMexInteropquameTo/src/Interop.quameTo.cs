/*
 * Declares managed wrappers for five COM classes, so .NET code can create them with new and call
 * them like ordinary objects. Each class is marked ComImport with its own CLSID, and every member
 * is extern with InternalCall, so no managed code runs and every call is passed to the underlying
 * COM object. No managed fields exist here, so all state lives in that COM object. Most methods
 * take a Database interface pointer and return a bool, while others take an int index or another
 * object of the same interface. Properties carry field values, some paired with a SQLFlagConstants
 * companion.
 */
namespace BelviMex.Interop.quameTo {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// The GUID is the CLSID the runtime hands to COM when code writes new SmplReqTestClass(), so
    /// the class must be registered on the machine or construction throws a COMException.
    /// ClassInterfaceType.None means COM clients see only _SmplReqTest and SmplReqTest, never a
    /// generated class interface, and FCanCreate marks the class as creatable.
    /// </summary>
    [ComImportAttribute()]
    [GuidAttribute("8A81C78D-63B2-4020-BFAE-2D08C59868D1")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FCanCreate)]
    public class SmplReqTestClass : _SmplReqTest, SmplReqTest {
        
        /// <summary>
        /// Dispatch identifiers in this class run consecutively from 1610809366 for Clear to
        /// 1610809381 for LastRec, sixteen values for sixteen methods. They must match the COM type
        /// library, because late-bound callers going through IDispatch pick the member by this
        /// number rather than by name.
        /// </summary>
        [DispIdAttribute(1610809366)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        
        /// <summary>
        /// Takes a single SQLFlagConstants value, the same enum type as the SreqFlag property
        /// further down; whatever it does to that state happens inside the COM object, not here.
        /// </summary>
        [DispIdAttribute(1610809367)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([InAttribute()] SQLFlagConstants Value);
        
        /// <summary>
        /// DB is marshaled as a COM interface pointer, so it must be a Database COM object or a
        /// managed object exposing that interface. Options carries OptionalAttribute, which lets C#
        /// callers omit it, and the bool comes back from the COM method unchanged.
        /// </summary>
        [DispIdAttribute(1610809368)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB, [InAttribute()] [OptionalAttribute()] DatabaseAddConstants Options);
        
        /// <summary>
        /// Same parameter list as Add but a distinct dispatch identifier, 1610809369 against
        /// 1610809368, so these are separate COM methods and swapping their attributes would
        /// reroute late-bound calls.
        /// </summary>
        [DispIdAttribute(1610809369)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB, [InAttribute()] [OptionalAttribute()] DatabaseAddConstants Options);
        
        /// <summary>
        /// Edit, Delete and DeleteBuffer take only the Database pointer; none of them has an
        /// optional options argument.
        /// </summary>
        [DispIdAttribute(1610809370)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispIdAttribute(1610809371)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Pairs with Delete the way AddBuffer pairs with Add: an identical signature under its own
        /// identifier.
        /// </summary>
        [DispIdAttribute(1610809372)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Unlike Add, the optional Options argument here is a plain int rather than
        /// DatabaseAddConstants, so no enum type limits which values reach the COM side.
        /// </summary>
        [DispIdAttribute(1610809373)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB, [InAttribute()] [OptionalAttribute()] int Options);
        
        /// <summary>
        /// ListToFill is typed object and marshaled as IDispatch, so whatever is passed must
        /// support late binding; a managed object is exposed to COM through a callable wrapper. It
        /// is handed over as an interface pointer, so the COM side works on the caller's own list
        /// object.
        /// </summary>
        [DispIdAttribute(1610809374)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB, [InAttribute()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Value is declared as the SmplReqTest interface, so any object implementing it can be
        /// passed, including another SmplReqTestClass instance, and it travels as an interface
        /// pointer.
        /// </summary>
        [DispIdAttribute(1610809375)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([InAttribute()] [MarshalAs(UnmanagedType.Interface)] SmplReqTest Value);
        
        /// <summary>
        /// Returns nothing, so unlike the bool methods it gives the caller no result to test; a
        /// failing HRESULT from the COM method still surfaces as an exception.
        /// </summary>
        [DispIdAttribute(1610809376)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([InAttribute()] [MarshalAs(UnmanagedType.Interface)] SmplReqTest Value);
        
        /// <summary>
        /// Index is a plain int with no range check on the managed side; any value, negative ones
        /// included, is forwarded and the COM method's bool is returned as is.
        /// </summary>
        [DispIdAttribute(1610809377)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([InAttribute()] int Index);
        
        /// <summary>
        /// FirstRec, NextRec, PrevRec and LastRec take no arguments and return the COM method's
        /// bool; their identifiers continue the run at 1610809378 through 1610809381.
        /// </summary>
        [DispIdAttribute(1610809378)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        
        [DispIdAttribute(1610809379)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        
        [DispIdAttribute(1610809380)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();

        [DispIdAttribute(1610809381)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// Buffer, Id, Sreq, Test and Tndx are C# int, which COM sees as a 32-bit signed integer.
        /// </summary>
        public virtual extern int Id { get; set; }
        public virtual extern int Sreq { get; set; }
        /// <summary>
        /// SreqFlag is the only SQLFlagConstants property in this class; no other field here has a
        /// matching flag.
        /// </summary>
        public virtual extern SQLFlagConstants SreqFlag { get; set; }
        public virtual extern int Test { get; set; }
        public virtual extern int Tndx { get; set; }
    }

    /// <summary>
    /// A second COM class with its own CLSID. Its method identifiers repeat those of
    /// SmplReqTestClass exactly, 1610809366 through 1610809381, which works because each dispatch
    /// identifier belongs to its own interface.
    /// </summary>
    [ComImportAttribute()]
    [GuidAttribute("8FEC9419-0FAB-4E9D-A176-4B891566BDB1")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FCanCreate)]
    public class SmplReqTestoptClass : _SmplReqTestopt, SmplReqTestopt {
        
        [DispIdAttribute(1610809366)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        
        [DispIdAttribute(1610809367)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([InAttribute()] SQLFlagConstants Value);
        
        [DispIdAttribute(1610809368)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB, [InAttribute()] [OptionalAttribute()] DatabaseAddConstants Options);
        
        [DispIdAttribute(1610809369)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB, [InAttribute()] [OptionalAttribute()] DatabaseAddConstants Options);
        
        [DispIdAttribute(1610809370)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispIdAttribute(1610809371)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispIdAttribute(1610809372)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispIdAttribute(1610809373)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB, [InAttribute()] [OptionalAttribute()] int Options);
        
        [DispIdAttribute(1610809374)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB, [InAttribute()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Value must implement SmplReqTestopt rather than SmplReqTest, so objects of the two
        /// classes cannot be passed to each other's UpdateRec or AddRec.
        /// </summary>
        [DispIdAttribute(1610809375)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([InAttribute()] [MarshalAs(UnmanagedType.Interface)] SmplReqTestopt Value);
        
        [DispIdAttribute(1610809376)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([InAttribute()] [MarshalAs(UnmanagedType.Interface)] SmplReqTestopt Value);
        
        [DispIdAttribute(1610809377)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([InAttribute()] int Index);
        
        [DispIdAttribute(1610809378)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        
        [DispIdAttribute(1610809379)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        
        [DispIdAttribute(1610809380)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        
        [DispIdAttribute(1610809381)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern string Lstr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Lstr, just above, is converted to and from a BSTR on every get and set, while Ndx,
        /// Sreq_Test and Typ are plain 32-bit integers.
        /// </summary>
        public virtual extern int Ndx { get; set; }
        public virtual extern int Sreq_Test { get; set; }
        /// <summary>
        /// Only Sreq_Test has a SQLFlagConstants companion in this class.
        /// </summary>
        public virtual extern SQLFlagConstants Sreq_TestFlag { get; set; }
        public virtual extern int Typ { get; set; }
        /// <summary>
        /// A parameterized property, not an array index: IndexerName makes it appear to other .NET
        /// languages as Count, with dispatch identifier 1745027073, while C# callers write obj[db].
        /// It is read-only, takes a Database interface pointer and returns an object marshaled as a
        /// VARIANT, so callers must cast or convert the result themselves.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
        public virtual extern object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
    }

    /// <summary>
    /// A third COM class. Its identifiers start four higher than in the two classes above, with
    /// Clear at 1610809370 instead of 1610809366, so they cannot be copied between classes even
    /// where member names match.
    /// </summary>
    [ComImportAttribute()]
    [GuidAttribute("7CA61457-E6A0-40C2-9DB2-0EDC8065D544")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FCanCreate)]
    public class SmplReqUsrClass : _SmplReqUsr, SmplReqUsr {
        
        [DispIdAttribute(1610809370)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        
        [DispIdAttribute(1610809371)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([InAttribute()] SQLFlagConstants Value);
        
        [DispIdAttribute(1610809372)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB, [InAttribute()] [OptionalAttribute()] DatabaseAddConstants Options);
        
        [DispIdAttribute(1610809373)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB, [InAttribute()] [OptionalAttribute()] DatabaseAddConstants Options);
        
        [DispIdAttribute(1610809374)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispIdAttribute(1610809375)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispIdAttribute(1610809376)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispIdAttribute(1610809377)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB, [InAttribute()] [OptionalAttribute()] int Options);
        
        [DispIdAttribute(1610809378)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB, [InAttribute()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        [DispIdAttribute(1610809379)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([InAttribute()] [MarshalAs(UnmanagedType.Interface)] SmplReqUsr Value);
        
        [DispIdAttribute(1610809380)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([InAttribute()] [MarshalAs(UnmanagedType.Interface)] SmplReqUsr Value);
        
        [DispIdAttribute(1610809381)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([InAttribute()] int Index);
        
        [DispIdAttribute(1610809382)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        
        [DispIdAttribute(1610809383)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        
        [DispIdAttribute(1610809384)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();

        [DispIdAttribute(1610809385)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// Empl, Opt and Sreq are int, and of them only Sreq has a flag companion, SreqFlag.
        /// </summary>
        public virtual extern int Empl { get; set; }
        /// <summary>
        /// Fntm and Sttm are DateTime, which interop marshals as a COM DATE; that type stores no
        /// time zone, so a DateTime's Kind does not survive the trip.
        /// </summary>
        public virtual extern System.DateTime Fntm { get; set; }
        public virtual extern int Opt { get; set; }
        public virtual extern int Sreq { get; set; }
        public virtual extern SQLFlagConstants SreqFlag { get; set; }
        public virtual extern System.DateTime Sttm { get; set; }
        /// <summary>
        /// The same read-only Count property, with the same dispatch identifier 1745027073, as in
        /// SmplReqTestoptClass, again returning a VARIANT-marshaled object.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
        public virtual extern object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
    }

    /// <summary>
    /// A fourth COM class. Unlike the others it declares no Add, AddBuffer, Edit, Delete or
    /// DeleteBuffer and no properties of its own, so only Find and FillList take a Database here.
    /// </summary>
    [ComImportAttribute()]
    [GuidAttribute("EA0C28D1-0871-4C2C-9B8A-9E994A88EC4C")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FCanCreate)]
    public class SmplReqViewClass : _SmplReqView, SmplReqView {
        
        /// <summary>
        /// Identifiers here begin at 1610809390 and run to 1610809400, eleven values for eleven
        /// methods.
        /// </summary>
        [DispIdAttribute(1610809390)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        
        [DispIdAttribute(1610809391)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([InAttribute()] SQLFlagConstants Value);
        
        /// <summary>
        /// Find directly follows InitializeFlags in the numbering, at 1610809392, with the same
        /// optional int Options as in the other classes.
        /// </summary>
        [DispIdAttribute(1610809392)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB, [InAttribute()] [OptionalAttribute()] int Options);
        
        [DispIdAttribute(1610809393)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB, [InAttribute()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// UpdateRec and AddRec remain even without the Database write methods; they take another
        /// SmplReqView object as an interface pointer.
        /// </summary>
        [DispIdAttribute(1610809394)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([InAttribute()] [MarshalAs(UnmanagedType.Interface)] SmplReqView Value);
        
        [DispIdAttribute(1610809395)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([InAttribute()] [MarshalAs(UnmanagedType.Interface)] SmplReqView Value);
        
        [DispIdAttribute(1610809396)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([InAttribute()] int Index);
        
        [DispIdAttribute(1610809397)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        
        [DispIdAttribute(1610809398)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        
        [DispIdAttribute(1610809399)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();

        [DispIdAttribute(1610809400)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// A fifth COM class, with a CLSID of its own and identifiers from 1610809376 for Clear to
    /// 1610809391 for LastRec.
    /// </summary>
    [ComImportAttribute()]
    [GuidAttribute("CFD0E170-9D44-4C34-BA06-80918283E4B6")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FCanCreate)]
    public class SpcMailClass : _SpcMail, SpcMail {
        
        [DispIdAttribute(1610809376)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        
        [DispIdAttribute(1610809377)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([InAttribute()] SQLFlagConstants Value);
        
        [DispIdAttribute(1610809378)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB, [InAttribute()] [OptionalAttribute()] DatabaseAddConstants Options);
        
        [DispIdAttribute(1610809379)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB, [InAttribute()] [OptionalAttribute()] DatabaseAddConstants Options);
        
        [DispIdAttribute(1610809380)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispIdAttribute(1610809381)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispIdAttribute(1610809382)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispIdAttribute(1610809383)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB, [InAttribute()] [OptionalAttribute()] int Options);
        
        [DispIdAttribute(1610809384)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([InAttribute()] [MarshalAs(UnmanagedType.Interface)] Database DB, [InAttribute()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Value must implement SpcMail and is passed as an interface pointer.
        /// </summary>
        [DispIdAttribute(1610809385)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([InAttribute()] [MarshalAs(UnmanagedType.Interface)] SpcMail Value);
        
        [DispIdAttribute(1610809386)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([InAttribute()] [MarshalAs(UnmanagedType.Interface)] SpcMail Value);
        
        [DispIdAttribute(1610809387)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([InAttribute()] int Index);
        
        [DispIdAttribute(1610809388)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        
        [DispIdAttribute(1610809389)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        
        [DispIdAttribute(1610809390)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();

        [DispIdAttribute(1610809391)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// Every property below Buffer comes with a SQLFlagConstants companion named with a Flag
        /// suffix, fifteen pairs in all, whereas each of the other classes gives a flag to at most
        /// one field.
        /// </summary>
        public virtual extern System.DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        /// <summary>
        /// Crtm, Edtm and Trtm are DateTime values marshaled as COM DATE, and the other value
        /// properties in this class are int.
        /// </summary>
        public virtual extern System.DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        public virtual extern int Empl { get; set; }
        public virtual extern SQLFlagConstants EmplFlag { get; set; }
        /// <summary>
        /// Flag is an int field whose companion is FlagFlag, a SQLFlagConstants; the doubled name
        /// follows the same suffix rule as every other pair.
        /// </summary>
        public virtual extern int Flag { get; set; }
        public virtual extern SQLFlagConstants FlagFlag { get; set; }
        public virtual extern int Mail { get; set; }
        public virtual extern SQLFlagConstants MailFlag { get; set; }
        public virtual extern int Part { get; set; }
        public virtual extern SQLFlagConstants PartFlag { get; set; }
        public virtual extern int Prcs { get; set; }
        public virtual extern SQLFlagConstants PrcsFlag { get; set; }
        public virtual extern int Prgp { get; set; }
        public virtual extern SQLFlagConstants PrgpFlag { get; set; }
        public virtual extern int Ptgp { get; set; }
        public virtual extern SQLFlagConstants PtgpFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        public virtual extern int Test { get; set; }
        public virtual extern SQLFlagConstants TestFlag { get; set; }
        public virtual extern System.DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int Tsgp { get; set; }
        public virtual extern SQLFlagConstants TsgpFlag { get; set; }
        /// <summary>
        /// User and UserFlag close the list. Because the class implements SpcMail and _SpcMail,
        /// every property those interfaces declare must appear here with the same type, or the
        /// class will not compile.
        /// </summary>
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }
}
