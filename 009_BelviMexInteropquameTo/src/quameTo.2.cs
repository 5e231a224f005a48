/*
 * Declares managed bindings to COM interfaces so .NET code can drive an external record component
 * and receive its events; nothing here has a body, since ComImport plus InternalCall make the
 * runtime route every call through a wrapper to the COM object. Four record interfaces share one
 * sixteen-method sequence: clearing and flag setup, database operations that take a Database
 * interface (add, edit, delete, find, list fill), copying from another record object, and
 * argument-free navigation. _WkstInf, _WkstPrcsMap and _WkstXtr then append field properties. A
 * dispatch-only event interface and two matching delegates cover connect and disconnect
 * notifications. Guids, DispIds and member order have to stay as the component defines them.
 */
namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// ComImport with this Guid binds _WidgetOpt to an existing COM interface. Calls go through
    /// vtable slots assigned in declaration order, so inserting, removing or reordering members
    /// here sends later calls to the wrong native method even though the C# still compiles.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.TypeLibType(4304)]
    [global::System.Runtime.InteropServices.Guid("FD563332-1D13-4172-8C57-0490D78B7F3C")]
    public interface _WidgetOpt
    {
        /// <summary>
        /// DispIds in this interface run consecutively from 1610809368 for Clear to 1610809383 for
        /// LastRec, one per method in order. The other record interfaces list the same methods but
        /// start at different numbers, so a DispId cannot be copied from one interface to another.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809368)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Clear();
        
        /// <summary>
        /// Takes a single SQLFlagConstants value, the same type that every ...Flag property in the
        /// sibling interfaces uses. The call has no PreserveSig, so a failing HRESULT from the
        /// component surfaces as an exception in the caller rather than being returned.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809369)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void InitializeFlags([global::System.Runtime.InteropServices.In()] SQLFlagConstants Value);
        
        /// <summary>
        /// Database is marshaled as a COM interface pointer, so the argument must be a COM object
        /// exposing that interface. Options carries Optional with no default value, so a C# caller
        /// that leaves it out sends default(DatabaseAddConstants), the enum's zero value.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809370)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Add([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        
        /// <summary>
        /// Same marshaling as Add. The bool comes back as the component's retval, converted by the
        /// runtime from a COM boolean, while a failing HRESULT becomes an exception instead of
        /// false. Callers therefore need both a result check and exception handling.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809371)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool AddBuffer([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        
        /// <summary>
        /// Edit has no options parameter, unlike Add and AddBuffer, so the Database pointer is its
        /// only argument.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809372)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Edit([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Delete and DeleteBuffer share the same single Database parameter and bool result.
        /// Ignoring the result hides a false outcome, because only failed HRESULTs raise
        /// exceptions.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809373)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Delete([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [global::System.Runtime.InteropServices.DispId(1610809374)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool DeleteBuffer([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Options is a plain int here rather than DatabaseAddConstants, and it is also Optional
        /// with no default. Omitting it from C# therefore sends 0.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809375)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Find([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.Optional()] int Options);
        
        /// <summary>
        /// ListToFill is typed as object but marshaled as IDispatch, so whatever is passed must be
        /// reachable through IDispatch. A null reference crosses as a null interface pointer.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809376)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool FillList([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Its only argument is a WidgetOpt interface pointer, not a Database, and it returns void.
        /// Unlike the database calls, it gives no bool to check, and failure shows up only as an
        /// exception.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809377)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void UpdateRec([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] WidgetOpt Value);
        
        /// <summary>
        /// Shaped like UpdateRec: it takes a WidgetOpt interface pointer, returns nothing, and
        /// involves no Database.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809378)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AddRec([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] WidgetOpt Value);
        
        /// <summary>
        /// Index is a 32-bit int passed by value. The range it accepts is not declared here, so the
        /// bool result is what the caller has to check.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809379)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool GotoRec([global::System.Runtime.InteropServices.In()] int Index);
        
        /// <summary>
        /// FirstRec through LastRec take no arguments at all, not even a Database, so they can only
        /// act on state the COM object already holds from earlier calls on the same instance.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809380)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool FirstRec();
        
        [global::System.Runtime.InteropServices.DispId(1610809381)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool NextRec();
        
        [global::System.Runtime.InteropServices.DispId(1610809382)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        /// <summary>
        /// As the last method here, LastRec holds the highest DispId, 1610809383. _WkstInf assigns
        /// that same number to NextRec, which shows the per-interface offset.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809383)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool LastRec();
    }
    
    /// <summary>
    /// Declares the same sixteen methods in the same order as _WidgetOpt, shifted up by two DispIds
    /// (Clear is 1610809370 here), followed by field properties that _WidgetOpt does not declare.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.TypeLibType(4304)]
    [global::System.Runtime.InteropServices.Guid("04DB5CA7-66D6-4FCB-8B7B-1C0DC76A6696")]
    public interface _WkstInf
    {
        [global::System.Runtime.InteropServices.DispId(1610809370)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Clear();
        
        [global::System.Runtime.InteropServices.DispId(1610809371)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void InitializeFlags([global::System.Runtime.InteropServices.In()] SQLFlagConstants Value);
        
        /// <summary>
        /// Options is Optional without a default, as in _WidgetOpt, so leaving it out from C#
        /// passes the zero DatabaseAddConstants value.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809372)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Add([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        
        [global::System.Runtime.InteropServices.DispId(1610809373)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool AddBuffer([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        
        [global::System.Runtime.InteropServices.DispId(1610809374)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Edit([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [global::System.Runtime.InteropServices.DispId(1610809375)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Delete([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [global::System.Runtime.InteropServices.DispId(1610809376)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool DeleteBuffer([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [global::System.Runtime.InteropServices.DispId(1610809377)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Find([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.Optional()] int Options);
        
        /// <summary>
        /// ListToFill is again marshaled as IDispatch, so a list object usable here must be exposed
        /// through IDispatch.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809378)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool FillList([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Takes a WkstInf interface pointer, marshaled as an interface, and returns no result
        /// flag.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809379)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void UpdateRec([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] WkstInf Value);
        
        [global::System.Runtime.InteropServices.DispId(1610809380)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AddRec([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] WkstInf Value);
        
        /// <summary>
        /// GotoRec's DispId here, 1610809381, is the number _WidgetOpt gives to NextRec. A
        /// late-bound call that takes its number from the wrong interface would run a different
        /// operation.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809381)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool GotoRec([global::System.Runtime.InteropServices.In()] int Index);
        
        [global::System.Runtime.InteropServices.DispId(1610809382)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool FirstRec();
        
        [global::System.Runtime.InteropServices.DispId(1610809383)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool NextRec();
        
        [global::System.Runtime.InteropServices.DispId(1610809384)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        [global::System.Runtime.InteropServices.DispId(1610809385)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        string Abbr { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        /// <summary>
        /// Each field from Abbr to Wkst is followed directly by a SQLFlagConstants property named
        /// after it with a Flag suffix; Buffer and CountRec are the two without one. Property
        /// accessors take vtable slots after LastRec in declaration order, so sorting or inserting
        /// properties shifts every slot after the change.
        /// </summary>
        SQLFlagConstants AbbrFlag { get; set; }
        /// <summary>
        /// Buffer is a plain int and, like CountRec, has no companion Flag property.
        /// </summary>
        int Buffer { get; set; }
        /// <summary>
        /// CountRec is the only property here with an explicit DispId, 1745027072, which lies
        /// outside the range the methods use. It is get-only and marshaled as a VARIANT, so the
        /// caller receives a boxed value whose runtime type the component decides; converting it is
        /// more robust than casting to one fixed type.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027072)]
        object CountRec { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
        /// <summary>
        /// Crtm, Edtm and Trtm have no MarshalAs, so they use the runtime's default COM conversion
        /// of System.DateTime to an OLE Automation DATE, which is stored as a double.
        /// </summary>
        System.DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        System.DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Fctr is the only double-valued field in this interface, and each Flag companion keeps
        /// the same SQLFlagConstants type regardless of its field's type.
        /// </summary>
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        /// <summary>
        /// Name, Abbr and Text are marshaled as BSTR in both directions. A null C# string crosses
        /// as a null BSTR, and a returned null BSTR arrives as null.
        /// </summary>
        string Name { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        SQLFlagConstants NameFlag { get; set; }
        int Net { get; set; }
        SQLFlagConstants NetFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        string Text { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        SQLFlagConstants TextFlag { get; set; }
        System.DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
        /// <summary>
        /// Wkst is the one property name that all three property-bearing interfaces declare. Here
        /// it has a WkstFlag companion, which the declaration in _WkstPrcsMap does not have.
        /// </summary>
        int Wkst { get; set; }
        SQLFlagConstants WkstFlag { get; set; }
    }
    
    /// <summary>
    /// Declares the same sixteen methods again, numbered from 1610809364 for Clear, the lowest
    /// start among these interfaces, followed by a short property list after LastRec.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.TypeLibType(4304)]
    [global::System.Runtime.InteropServices.Guid("5A856DA3-8B18-4ED3-BB80-0B659B6BB1DF")]
    public interface _WkstPrcsMap
    {
        [global::System.Runtime.InteropServices.DispId(1610809364)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Clear();
        
        [global::System.Runtime.InteropServices.DispId(1610809365)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void InitializeFlags([global::System.Runtime.InteropServices.In()] SQLFlagConstants Value);
        
        /// <summary>
        /// The database methods keep the same parameters and Optional handling as in the other
        /// record interfaces; only their DispIds differ.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809366)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Add([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        
        [global::System.Runtime.InteropServices.DispId(1610809367)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool AddBuffer([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        
        [global::System.Runtime.InteropServices.DispId(1610809368)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Edit([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [global::System.Runtime.InteropServices.DispId(1610809369)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Delete([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [global::System.Runtime.InteropServices.DispId(1610809370)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool DeleteBuffer([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [global::System.Runtime.InteropServices.DispId(1610809371)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Find([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.Optional()] int Options);
        
        [global::System.Runtime.InteropServices.DispId(1610809372)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool FillList([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Takes a WkstPrcsMap interface pointer and returns nothing, matching UpdateRec in the
        /// other interfaces apart from the record type.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809373)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void UpdateRec([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] WkstPrcsMap Value);
        
        [global::System.Runtime.InteropServices.DispId(1610809374)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AddRec([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] WkstPrcsMap Value);
        
        /// <summary>
        /// GotoRec through LastRec here use 1610809375 to 1610809379, the numbers _WidgetOpt gives
        /// to Find through GotoRec. Dispatching by a number taken from the wrong interface would
        /// invoke an unrelated operation.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809375)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool GotoRec([global::System.Runtime.InteropServices.In()] int Index);
        
        [global::System.Runtime.InteropServices.DispId(1610809376)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool FirstRec();
        
        [global::System.Runtime.InteropServices.DispId(1610809377)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool NextRec();
        
        [global::System.Runtime.InteropServices.DispId(1610809378)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        [global::System.Runtime.InteropServices.DispId(1610809379)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Buffer { get; set; }
        /// <summary>
        /// In this interface only Prcs is followed by a Flag property, and its position after
        /// Buffer fixes its accessor slots.
        /// </summary>
        int Prcs { get; set; }
        SQLFlagConstants PrcsFlag { get; set; }
        /// <summary>
        /// Wkst is a plain int here, declared last, so its accessors take the final slots of this
        /// interface.
        /// </summary>
        int Wkst { get; set; }
    }
    
    /// <summary>
    /// Declares the same sixteen methods with the highest numbering of the record interfaces: Clear
    /// is 1610809376 and LastRec is 1610809391. The properties after LastRec have no Flag
    /// companions.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.TypeLibType(4304)]
    [global::System.Runtime.InteropServices.Guid("A22250B7-366F-4F0B-AED2-35BABB3DC480")]
    public interface _WkstXtr
    {
        [global::System.Runtime.InteropServices.DispId(1610809376)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Clear();
        
        [global::System.Runtime.InteropServices.DispId(1610809377)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void InitializeFlags([global::System.Runtime.InteropServices.In()] SQLFlagConstants Value);
        
        [global::System.Runtime.InteropServices.DispId(1610809378)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Add([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        
        /// <summary>
        /// AddBuffer keeps the Optional DatabaseAddConstants parameter, so an omitted argument is
        /// sent as zero here too.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809379)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool AddBuffer([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        
        [global::System.Runtime.InteropServices.DispId(1610809380)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Edit([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [global::System.Runtime.InteropServices.DispId(1610809381)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Delete([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [global::System.Runtime.InteropServices.DispId(1610809382)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool DeleteBuffer([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [global::System.Runtime.InteropServices.DispId(1610809383)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool Find([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.Optional()] int Options);
        
        [global::System.Runtime.InteropServices.DispId(1610809384)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool FillList([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Takes a WkstXtr interface pointer, with the same void, no-Database shape as UpdateRec
        /// elsewhere.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809385)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void UpdateRec([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] WkstXtr Value);
        
        [global::System.Runtime.InteropServices.DispId(1610809386)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AddRec([global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] WkstXtr Value);
        
        /// <summary>
        /// DispIds from 1610809387 upward appear only in this interface, because the others end at
        /// 1610809385 or lower.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1610809387)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool GotoRec([global::System.Runtime.InteropServices.In()] int Index);
        
        [global::System.Runtime.InteropServices.DispId(1610809388)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool FirstRec();
        
        [global::System.Runtime.InteropServices.DispId(1610809389)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool NextRec();
        
        [global::System.Runtime.InteropServices.DispId(1610809390)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        [global::System.Runtime.InteropServices.DispId(1610809391)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Var2 { get; set; }
        /// <summary>
        /// Var2 is declared before Wkst, Typ and Var1, so the properties are out of name order.
        /// Declaration order, not naming, decides each accessor's slot, so this list must not be
        /// sorted.
        /// </summary>
        int Wkst { get; set; }
        int Typ { get; set; }
        int Var1 { get; set; }
        int Var3 { get; set; }
        int Var4 { get; set; }
        /// <summary>
        /// Str1 and Str2 are marshaled as BSTR. The global:: prefix on MarshalAs here names the
        /// same attribute type that the other interfaces reference without it, so the marshaling is
        /// identical.
        /// </summary>
        string Str1 { [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        string Str2 { [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
    }
    
    /// <summary>
    /// Declares an event source interface whose TypeLibType value, 4240, differs from the 4304 on
    /// the record interfaces. InterfaceType(2) declares it dispatch-only, so the component reaches
    /// these members through IDispatch by DispId rather than by vtable position.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.TypeLibType(4240)]
    [global::System.Runtime.InteropServices.Guid("7208DF47-AE73-4D9C-8E15-6D96CA389F9A")]
    [global::System.Runtime.InteropServices.InterfaceType(2)]
    public interface __Database
    {
        /// <summary>
        /// PreserveSig keeps the declared void signature without HRESULT translation. DispId 1, not
        /// the method name, is what ties an incoming notification to this member.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Connected();
        
        /// <summary>
        /// Disconnected has DispId 2 and, like Connected, takes no arguments, matching the
        /// parameterless delegate declared for it below.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(2)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Disconnected();
    }
    
    /// <summary>
    /// ComVisible(false) keeps this delegate out of what COM sees. Its empty parameter list and
    /// void return mirror __Database.Connected, so a handler of this type can stand for that
    /// member.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void __Database_ConnectedEventHandler();
    
    /// <summary>
    /// Counterpart for Disconnected. The two delegate types have identical signatures but are
    /// distinct types, so a variable of one cannot be assigned to the other without wrapping the
    /// handler.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void __Database_DisconnectedEventHandler();
}
