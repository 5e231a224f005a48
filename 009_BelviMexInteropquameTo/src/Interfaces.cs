/*
 * Declares five COM-imported interfaces through which managed code drives existing COM record
 * objects. No managed code runs behind them: the runtime forwards each call to the COM object and
 * marshals arguments and results across. Each interface declares the same sixteen methods in the
 * same order. Most of those methods take a Database passed as an interface pointer. UpdateRec and
 * AddRec take another object of the interface's own record class. Each interface's property list
 * is different, and _SmplReqLog declares none.
 */
namespace BelviMex.Interop.quameTo {
    /// <summary>
    /// ComImport tells the runtime that this interface describes an existing COM interface rather
    /// than one to implement. A cast from a COM wrapper to this type calls QueryInterface with the
    /// Guid below as the IID. If that Guid differs from the interface's IID in the COM type
    /// library, the cast fails with InvalidCastException.
    /// </summary>
    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.Guid("26B3FBD8-E5C1-4D2B-8C2B-1B20AAC9A720")]
    [System.Runtime.InteropServices.TypeLibType((short)4304)]
    public interface _SmplReqCoTs {
        /// <summary>
        /// InternalCall with no body means the runtime's COM wrapper dispatches the call to the
        /// object. For ComImport interfaces the declaration order of members fixes which interface
        /// slot each one reaches. Reordering, inserting or removing any member here moves every
        /// later call to the wrong slot.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809368)]
        void Clear();
        /// <summary>
        /// The flag value goes to the COM object by value. Any meaning it has is decided there, not
        /// in managed code.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809369)]
        void InitializeFlags([System.Runtime.InteropServices.In()] SQLFlagConstants Value);
        /// <summary>
        /// Database is marshaled as a COM interface pointer, so the object passed in must already
        /// be a COM object or be exposable as one. Options is optional: a C# caller that omits it
        /// passes the zero value of DatabaseAddConstants.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809370)]
        bool Add([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        /// <summary>
        /// AddBuffer has exactly the same parameter list as Add, so only the dispatch ID and the
        /// slot position tell the two apart. Swapping these two declarations would compile cleanly
        /// but send Add calls to AddBuffer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809371)]
        bool AddBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        /// <summary>
        /// For methods of COM interfaces, the runtime marshals a managed bool return as
        /// VARIANT_BOOL by default. A failing HRESULT from the object surfaces as an exception
        /// rather than as false.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809372)]
        bool Edit([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Delete and DeleteBuffer share the same one-argument signature. As with Add and
        /// AddBuffer, the compiler cannot catch a mix-up between them.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809373)]
        bool Delete([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809374)]
        bool DeleteBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Unlike Add, Find takes Options as a plain int rather than an enum. Omitting it from C#
        /// passes 0.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809375)]
        bool Find([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] int Options);
        /// <summary>
        /// ListToFill is marshaled as IDispatch, so the COM object reaches it only through late
        /// binding. A managed object passed here is exposed through a COM callable wrapper.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809376)]
        bool FillList([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Value is marshaled as an interface pointer to another SmplReqCoTs object. Because the
        /// method returns void, a failure shows up only as an exception from the interop layer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809377)]
        void UpdateRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SmplReqCoTs Value);
        /// <summary>
        /// AddRec shares UpdateRec's signature and argument class. The two are told apart only by
        /// their dispatch IDs and slots.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809378)]
        void AddRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SmplReqCoTs Value);
        /// <summary>
        /// Index is passed by value. Its valid range and whether it counts from zero or one are
        /// decided by the COM object, not checked here.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809379)]
        bool GotoRec([System.Runtime.InteropServices.In()] int Index);
        /// <summary>
        /// The four moves from FirstRec to LastRec take no arguments and return only a bool. Any
        /// record position they act on is held inside the COM object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809380)]
        bool FirstRec();
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809381)]
        bool NextRec();
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809382)]
        bool PrevRec();
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809383)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Buffer { get; set; }
        /// <summary>
        /// Each get and set accessor below takes its own slot after LastRec, in declaration order.
        /// Adding a property before Test would shift the slots of every member after it.
        /// </summary>
        int Cmp { get; set; }
        int Coac { get; set; }
        /// <summary>
        /// CoacFlag is typed as SQLFlagConstants, the same enum InitializeFlags takes, while Coac
        /// itself is a plain int.
        /// </summary>
        SQLFlagConstants CoacFlag { get; set; }
        /// <summary>
        /// Ndx is a plain int read and written through the COM object.
        /// </summary>
        int Ndx { get; set; }
        int Test { get; set; }
        /// <summary>
        /// IndexerName("Count") publishes this indexer as a parameterized property named Count: VB
        /// callers write Count(DB), while C# callers write obj[DB]. The result comes back as a
        /// VARIANT (UnmanagedType.Struct on an object), so callers must cast or convert the boxed
        /// value.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
        object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
    }
    
    /// <summary>
    /// This interface has the same sixteen methods as _SmplReqCoTs with identical dispatch IDs, but
    /// a different IID. Because dispatch IDs are scoped to one interface, the shared numbers cause
    /// no clash. An object from one interface cannot be cast to the other unless the COM object
    /// answers both IIDs.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("66C09FD0-6393-410A-9FCA-93695BFFD7F5")]
    [System.Runtime.InteropServices.TypeLibType((short)4304)]
    public interface _SmplReqCoVal {
        /// <summary>
        /// Clear takes the same dispatch ID as in _SmplReqCoTs. Within this interface, each of the
        /// sixteen methods continues the run by one.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809368)]
        void Clear();
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809369)]
        void InitializeFlags([System.Runtime.InteropServices.In()] SQLFlagConstants Value);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809370)]
        bool Add([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809371)]
        bool AddBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809372)]
        bool Edit([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809373)]
        bool Delete([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809374)]
        bool DeleteBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809375)]
        bool Find([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] int Options);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809376)]
        bool FillList([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// The argument type is SmplReqCoVal, so a record object of another class passed here is
        /// rejected at compile time rather than at the COM boundary.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809377)]
        void UpdateRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SmplReqCoVal Value);
        /// <summary>
        /// AddRec takes the same SmplReqCoVal argument as UpdateRec.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809378)]
        void AddRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SmplReqCoVal Value);
        /// <summary>
        /// GotoRec sits at the same slot and dispatch ID as in _SmplReqCoTs, so code written
        /// against either interface calls it the same way.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809379)]
        bool GotoRec([System.Runtime.InteropServices.In()] int Index);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809380)]
        bool FirstRec();
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809381)]
        bool NextRec();
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809382)]
        bool PrevRec();
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809383)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        [System.Runtime.InteropServices.DispId(1745027094)]
        int Buffer { get; set; }
        /// <summary>
        /// The property dispatch IDs here are neither consecutive nor in declaration order; for
        /// example, Buffer ends in 94 and Cmp in 80. Late-bound callers depend on the attribute
        /// values, and interface-pointer callers depend on the declaration order, so both must be
        /// kept as they are.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027080)]
        int Cmp { get; set; }
        /// <summary>
        /// Coac's dispatch ID is one less than CoacFlag's, which pairs the value with its SQL flag
        /// in the numbering.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027086)]
        int Coac { get; set; }
        [System.Runtime.InteropServices.DispId(1745027087)]
        SQLFlagConstants CoacFlag { get; set; }
        /// <summary>
        /// The Count indexer sits in the middle of this property list, unlike in _SmplReqCoTs. Its
        /// position fixes its slot, so moving it to line up with the other interface would change
        /// this layout.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027073)]
        [System.Runtime.CompilerServices.IndexerName("Count")]
        object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
        /// <summary>
        /// Ndx keeps a plain int get/set pair, as in _SmplReqCoTs.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027084)]
        int Ndx { get; set; }
        /// <summary>
        /// Typ appears here where _SmplReqCoTs declares Test, so code written against one interface
        /// does not carry over to the other property by property.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027082)]
        int Typ { get; set; }
    }
    
    /// <summary>
    /// This interface keeps the same sixteen methods, but their dispatch IDs start two lower than
    /// in _SmplReqCoTs, running from 1610809366 to 1610809381. It declares no Count indexer and
    /// adds a string property.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("7485CE8B-4EEC-4847-B1D3-F4F76EFEAFB5")]
    [System.Runtime.InteropServices.TypeLibType((short)4304)]
    public interface _SmplReqCoact {
        /// <summary>
        /// Clear takes dispatch ID 1610809366 here, not the 1610809368 used by _SmplReqCoTs and
        /// _SmplReqCoVal. Copying IDs from those interfaces would send late-bound calls to the
        /// wrong method.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809366)]
        void Clear();
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809367)]
        void InitializeFlags([System.Runtime.InteropServices.In()] SQLFlagConstants Value);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809368)]
        bool Add([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809369)]
        bool AddBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809370)]
        bool Edit([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809371)]
        bool Delete([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809372)]
        bool DeleteBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Find keeps the int Options argument, and 0 is passed when it is omitted from C#.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809373)]
        bool Find([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] int Options);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809374)]
        bool FillList([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec takes a SmplReqCoact object, so records of the other classes cannot be passed.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809375)]
        void UpdateRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SmplReqCoact Value);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809376)]
        void AddRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SmplReqCoact Value);
        /// <summary>
        /// GotoRec takes dispatch ID 1610809377 here, the ID that UpdateRec holds in _SmplReqCoTs.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809377)]
        bool GotoRec([System.Runtime.InteropServices.In()] int Index);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809378)]
        bool FirstRec();
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809379)]
        bool NextRec();
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809380)]
        bool PrevRec();
        /// <summary>
        /// LastRec ends the method run at 1610809381. The properties that follow use a separate
        /// range of IDs.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809381)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        [System.Runtime.InteropServices.DispId(1745027092)]
        int Buffer { get; set; }
        /// <summary>
        /// Coac is an int here too. In this interface it is not paired with a CoacFlag property.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027090)]
        int Coac { get; set; }
        /// <summary>
        /// Logic is marshaled as a BSTR in both directions, which makes it the only string property
        /// in these interfaces. The runtime allocates and frees the BSTR copies on each call.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027080)]
        string Logic { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        /// <summary>
        /// Ndx appears again as a plain int, under this interface's own dispatch ID.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027082)]
        int Ndx { get; set; }
        /// <summary>
        /// Sreq's dispatch ID is one less than SreqFlag's, which mirrors the Coac and CoacFlag
        /// pairing in _SmplReqCoVal.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027084)]
        int Sreq { get; set; }
        /// <summary>
        /// SreqFlag uses the same SQLFlagConstants enum that InitializeFlags accepts.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027085)]
        SQLFlagConstants SreqFlag { get; set; }
    }
    
    /// <summary>
    /// Same method pattern again, with dispatch IDs running from 1610809374 to 1610809389.
    /// Declaring TypeLibType before Guid has no effect, since attribute order does not matter. Only
    /// the member order inside the body does.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.TypeLibType((short)4304)]
    [System.Runtime.InteropServices.Guid("7E1A89DE-1922-4D1C-AF87-199C1A46B9C1")]
    public interface _SmplReqDesc {
        /// <summary>
        /// Clear starts this interface's method IDs at 1610809374.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809374)]
        void Clear();
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809375)]
        void InitializeFlags([System.Runtime.InteropServices.In()] SQLFlagConstants Value);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809376)]
        bool Add([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809377)]
        bool AddBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809378)]
        bool Edit([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809379)]
        bool Delete([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809380)]
        bool DeleteBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Find's optional int Options follows the same rule as in the other interfaces.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809381)]
        bool Find([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] int Options);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809382)]
        bool FillList([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec takes a SmplReqDesc object as its interface-pointer argument.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809383)]
        void UpdateRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SmplReqDesc Value);
        /// <summary>
        /// AddRec takes the same SmplReqDesc argument as UpdateRec.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809384)]
        void AddRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SmplReqDesc Value);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809385)]
        bool GotoRec([System.Runtime.InteropServices.In()] int Index);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809386)]
        bool FirstRec();
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809387)]
        bool NextRec();
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809388)]
        bool PrevRec();
        /// <summary>
        /// LastRec closes the method run at 1610809389, just before the property slots begin.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809389)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        [System.Runtime.InteropServices.DispId(1745027100)]
        int Buffer { get; set; }
        /// <summary>
        /// The Count indexer reuses dispatch ID 1745027073, as in _SmplReqCoTs and _SmplReqCoVal.
        /// Here it comes right after Buffer, so its slot differs from both of those interfaces.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027073)]
        [System.Runtime.CompilerServices.IndexerName("Count")]
        object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
        /// <summary>
        /// Dndx is an int get/set pair with its own ID, distinct from the Ndx used by the other
        /// interfaces.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027084)]
        int Dndx { get; set; }
        /// <summary>
        /// Group, Item, Locked and Required are plain int properties. Their dispatch IDs step by
        /// two but are not in declaration order.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027088)]
        int Group { get; set; }
        [System.Runtime.InteropServices.DispId(1745027086)]
        int Item { get; set; }
        [System.Runtime.InteropServices.DispId(1745027080)]
        int Locked { get; set; }
        [System.Runtime.InteropServices.DispId(1745027082)]
        int Required { get; set; }
        /// <summary>
        /// Sreq and SreqFlag take consecutive dispatch IDs, ending in 92 and 93, as in
        /// _SmplReqCoact, though the numbers themselves differ.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027092)]
        int Sreq { get; set; }
        [System.Runtime.InteropServices.DispId(1745027093)]
        SQLFlagConstants SreqFlag { get; set; }
        /// <summary>
        /// Typ's dispatch ID is 1745027090. It is declared last, so its accessors take the final
        /// slots of this interface.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027090)]
        int Typ { get; set; }
    }
    
    /// <summary>
    /// This interface declares only the sixteen methods, with dispatch IDs from 1610809386 to
    /// 1610809401, and no properties or indexer.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.TypeLibType((short)4304)]
    [System.Runtime.InteropServices.Guid("719C1A93-F900-4883-85F6-0A952268F004")]
    public interface _SmplReqLog {
        /// <summary>
        /// Clear takes 1610809386 here. The other fifteen methods follow on consecutive IDs, in the
        /// same order as in every other interface in this namespace.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809386)]
        void Clear();
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809387)]
        void InitializeFlags([System.Runtime.InteropServices.In()] SQLFlagConstants Value);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809388)]
        bool Add([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809389)]
        bool AddBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809390)]
        bool Edit([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809391)]
        bool Delete([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809392)]
        bool DeleteBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Find's int Options is again optional and is passed as 0 when omitted.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809393)]
        bool Find([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] int Options);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809394)]
        bool FillList([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec takes a SmplReqLog object marshaled as an interface pointer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809395)]
        void UpdateRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SmplReqLog Value);
        /// <summary>
        /// AddRec takes the same SmplReqLog argument as UpdateRec.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809396)]
        void AddRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SmplReqLog Value);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809397)]
        bool GotoRec([System.Runtime.InteropServices.In()] int Index);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809398)]
        bool FirstRec();
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809399)]
        bool NextRec();
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809400)]
        bool PrevRec();
        /// <summary>
        /// LastRec is the final member, so adding a member after it extends the layout without
        /// moving any existing slot.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1610809401)]
        bool LastRec();
    }
}
