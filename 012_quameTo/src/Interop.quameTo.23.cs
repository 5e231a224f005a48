namespace BelviMex.Interop.quameTo {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    ///Provides a list of charges and credits (JobOpDsc records) associated with a job operation.
    ///</summary>
    [ComImport()]
    [Guid("61B2C714-2106-4738-A69E-3E2637DE9C71")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _JobOpDsc {
        
        /// <summary>
        ///Clears all list entries.
        ///</summary>
        [DispId(1610809364)]
        void Clear();
        
        /// <summary>
        ///Initializes the SQLFlags items of each JobOpDsc in the list.
        ///</summary>
        [DispId(1610809365)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        ///Adds the current list of JobOpDscs to the database specified.
        ///</summary>
        [DispId(1610809366)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] DatabaseAddConstants Options);
        
        /// <summary>
        ///Adds the current list of JobOpDscs to the database buffer to create a buffer copy of the original records.
        ///</summary>
        [DispId(1610809367)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] DatabaseAddConstants Options);
        
        /// <summary>
        ///Updates all JobOpDsc records in the database with those in the list.
        ///</summary>
        [DispId(1610809368)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        ///Deletes each JobOpDsc in the database that are in the current JobOpDscs list.
        ///</summary>
        [DispId(1610809369)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        ///Deletes each JobOpDsc buffer in the database buffer that are in the current JobOpDscs list.
        ///</summary>
        [DispId(1610809370)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        ///Finds records in the database that match the criteria and retrieves the records into the JobOpDscs list.
        ///</summary>
        [DispId(1610809371)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] int Options);
        
        /// <summary>
        ///Fills the list provided with references to each JobOpDsc in the current JobOpDscs list.
        ///</summary>
        [DispId(1610809372)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        ///Updates the JobOpDsc record matching the unique values in Value.
        ///</summary>
        [DispId(1610809373)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] JobOpDsc Value);
        
        /// <summary>
        ///Adds the specified record to the JobOpDscs object.
        ///</summary>
        [DispId(1610809374)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] JobOpDsc Value);
        
        /// <summary>
        ///Moves to the entry at the specified index in the list.
        ///</summary>
        [DispId(1610809375)]
        bool GotoRec([In()] int Index);
        
        /// <summary>
        ///Moves to the first JobOpDsc in the list.
        ///</summary>
        [DispId(1610809376)]
        bool FirstRec();
        
        /// <summary>
        ///Moves to the next JobOpDsc in the list.
        ///</summary>
        [DispId(1610809377)]
        bool NextRec();
        
        /// <summary>
        ///Moves to the previous JobOpDsc in the list.
        ///</summary>
        [DispId(1610809378)]
        bool PrevRec();
        
        /// <summary>
        ///Moves to the last JobOpDsc in the list.
        ///</summary>
        [DispId(1610809379)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Buffer { get; set; }
        System.DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Desc { get; set; }
        SQLFlagConstants DescFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        System.DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        int Jbop { get; set; }
        SQLFlagConstants JbopFlag { get; set; }
        int Jods { get; set; }
        SQLFlagConstants JodsFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        System.DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }
    
    /// <summary>
    ///Provides a list of lots produced by a job operation (JobOpLot records).
    ///</summary>
    [ComImport()]
    [Guid("DB4ECD0B-5279-40E9-8BED-067000E08184")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _JobOpLot {
        
        /// <summary>
        ///Clears all list entries.
        ///</summary>
        [DispId(1610809364)]
        void Clear();
        
        /// <summary>
        ///Initializes the SQLFlags items of each JobOpLot in the list.
        ///</summary>
        [DispId(1610809365)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        ///Adds the current list of JobOpLots to the database specified.
        ///</summary>
        [DispId(1610809366)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] DatabaseAddConstants Options);
        
        /// <summary>
        ///Adds the current list of JobOpLots to the database buffer to create a buffer copy of the original records.
        ///</summary>
        [DispId(1610809367)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] DatabaseAddConstants Options);
        
        /// <summary>
        ///Updates all JobOpLot records in the database with those in the list.
        ///</summary>
        [DispId(1610809368)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        ///Deletes each JobOpLot in the database that are in the current JobOpLots list.
        ///</summary>
        [DispId(1610809369)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        ///Deletes each JobOpLot buffer in the database buffer that are in the current JobOpLots list.
        ///</summary>
        [DispId(1610809370)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        ///Finds records in the database that match the criteria and retrieves the records into the JobOpLots list.
        ///</summary>
        [DispId(1610809371)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] int Options);
        
        /// <summary>
        ///Fills the list provided with references to each JobOpLot in the current JobOpLots list.
        ///</summary>
        [DispId(1610809372)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        ///Updates the JobOpLot record matching the unique values in Value.
        ///</summary>
        [DispId(1610809373)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] JobOpLot Value);
        
        /// <summary>
        ///Adds the specified record to the JobOpLots object.
        ///</summary>
        [DispId(1610809374)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] JobOpLot Value);
        
        /// <summary>
        ///Moves to the entry at the specified index in the list.
        ///</summary>
        [DispId(1610809375)]
        bool GotoRec([In()] int Index);
        
        /// <summary>
        ///Moves to the first JobOpLot in the list.
        ///</summary>
        [DispId(1610809376)]
        bool FirstRec();
        
        /// <summary>
        ///Moves to the next JobOpLot in the list.
        ///</summary>
        [DispId(1610809377)]
        bool NextRec();
        
        /// <summary>
        ///Moves to the previous JobOpLot in the list.
        ///</summary>
        [DispId(1610809378)]
        bool PrevRec();
        
        /// <summary>
        ///Moves to the last JobOpLot in the list.
        ///</summary>
        [DispId(1610809379)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Buffer { get; set; }
        System.DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        System.DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        int Jbop { get; set; }
        SQLFlagConstants JbopFlag { get; set; }
        int Jolt { get; set; }
        SQLFlagConstants JoltFlag { get; set; }
        int Lot { get; set; }
        SQLFlagConstants LotFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        System.DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }
    
    /// <summary>
    ///Provides a list of operation procedure entries associated with a job operation (JobOpPrcs records).
    ///</summary>
    [ComImport()]
    [Guid("A52491CE-0EB3-443D-82A3-D1A4C001ABBF")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _JobOpPrcs {
        
        /// <summary>
        ///Clears all list entries.
        ///</summary>
        [DispId(1610809364)]
        void Clear();
        
        /// <summary>
        ///Initializes the SQLFlags items of each JobOpPrcs in the list.
        ///</summary>
        [DispId(1610809365)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        ///Adds the current list of JobOpPrcss to the database specified.
        ///</summary>
        [DispId(1610809366)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] DatabaseAddConstants Options);
        
        /// <summary>
        ///Adds the current list of JobOpPrcss to the database buffer to create a buffer copy of the original records.
        ///</summary>
        [DispId(1610809367)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] DatabaseAddConstants Options);
        
        /// <summary>
        ///Updates all JobOpPrcs records in the database with those in the list.
        ///</summary>
        [DispId(1610809368)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        ///Deletes each JobOpPrcs in the database that are in the current JobOpPrcss list.
        ///</summary>
        [DispId(1610809369)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        ///Deletes each JobOpPrcs buffer in the database buffer that are in the current JobOpPrcss list.
        ///</summary>
        [DispId(1610809370)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        ///Finds records in the database that match the criteria and retrieves the records into the JobOpPrcss list.
        ///</summary>
        [DispId(1610809371)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] int Options);
        
        /// <summary>
        ///Fills the list provided with references to each JobOpPrcs in the current JobOpPrcss list.
        ///</summary>
        [DispId(1610809372)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        ///Updates the JobOpPrcs record matching the unique values in Value.
        ///</summary>
        [DispId(1610809373)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] JobOpPrcs Value);
        
        /// <summary>
        ///Adds the specified record to the JobOpPrcss object.
        ///</summary>
        [DispId(1610809374)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] JobOpPrcs Value);
        
        /// <summary>
        ///Moves to the entry at the specified index in the list.
        ///</summary>
        [DispId(1610809375)]
        bool GotoRec([In()] int Index);
        
        /// <summary>
        ///Moves to the first JobOpPrcs in the list.
        ///</summary>
        [DispId(1610809376)]
        bool FirstRec();
        
        /// <summary>
        ///Moves to the next JobOpPrcs in the list.
        ///</summary>
        [DispId(1610809377)]
        bool NextRec();
        
        /// <summary>
        ///Moves to the previous JobOpPrcs in the list.
        ///</summary>
        [DispId(1610809378)]
        bool PrevRec();
        
        /// <summary>
        ///Moves to the last JobOpPrcs in the list.
        ///</summary>
        [DispId(1610809379)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Buffer { get; set; }
        System.DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        System.DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        int Jbop { get; set; }
        SQLFlagConstants JbopFlag { get; set; }
        int Jopr { get; set; }
        SQLFlagConstants JoprFlag { get; set; }
        int Prcs { get; set; }
        SQLFlagConstants PrcsFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        System.DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }
    
    /// <summary>
    ///Provides a list of sum of charges (JobSum records) associated with a job.
    ///</summary>
    [ComImport()]
    [Guid("36FF7382-6926-4F85-B9B2-04740799D0D7")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _JobSum {
        
        /// <summary>
        ///Clears all list entries.
        ///</summary>
        [DispId(1610809404)]
        void Clear();
        
        /// <summary>
        ///Initializes the SQLFlags items of each JobSum in the list.
        ///</summary>
        [DispId(1610809405)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        ///Adds the current list of JobSums to the database specified.
        ///</summary>
        [DispId(1610809406)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] DatabaseAddConstants Options);
        
        /// <summary>
        ///Adds the current list of JobSums to the database buffer to create a buffer copy of the original records.
        ///</summary>
        [DispId(1610809407)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] DatabaseAddConstants Options);
        
        /// <summary>
        ///Updates all JobSum records in the database with those in the list.
        ///</summary>
        [DispId(1610809408)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        ///Deletes each JobSum in the database that are in the current JobSums list.
        ///</summary>
        [DispId(1610809409)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        ///Deletes each JobSum buffer in the database buffer that are in the current JobSums list.
        ///</summary>
        [DispId(1610809410)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        ///Finds records in the database that match the criteria and retrieves the records into the JobSums list.
        ///</summary>
        [DispId(1610809411)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] int Options);
        
        /// <summary>
        ///Fills the list provided with references to each JobSum in the current JobSums list.
        ///</summary>
        [DispId(1610809412)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        ///Updates the JobSum record matching the unique values in Value.
        ///</summary>
        [DispId(1610809413)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] JobSum Value);
        
        /// <summary>
        ///Adds the specified record to the JobSums object.
        ///</summary>
        [DispId(1610809414)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] JobSum Value);
        
        /// <summary>
        ///Moves to the entry at the specified index in the list.
        ///</summary>
        [DispId(1610809415)]
        bool GotoRec([In()] int Index);
        
        /// <summary>
        ///Moves to the first JobSum in the list.
        ///</summary>
        [DispId(1610809416)]
        bool FirstRec();
        
        /// <summary>
        ///Moves to the next JobSum in the list.
        ///</summary>
        [DispId(1610809417)]
        bool NextRec();
        
        /// <summary>
        ///Moves to the previous JobSum in the list.
        ///</summary>
        [DispId(1610809418)]
        bool PrevRec();
        
        /// <summary>
        ///Moves to the last JobSum in the list.
        ///</summary>
        [DispId(1610809419)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Buffer { get; set; }
        int Cnt { get; set; }
        SQLFlagConstants CntFlag { get; set; }
        System.DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        System.DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        int Eflag { get; set; }
        SQLFlagConstants EflagFlag { get; set; }
        int Evct { get; set; }
        SQLFlagConstants EvctFlag { get; set; }
        System.DateTime Fntm { get; set; }
        SQLFlagConstants FntmFlag { get; set; }
        int Jbsm { get; set; }
        SQLFlagConstants JbsmFlag { get; set; }
        int Job { get; set; }
        SQLFlagConstants JobFlag { get; set; }
        double Lrl { get; set; }
        SQLFlagConstants LrlFlag { get; set; }
        double Lsl { get; set; }
        SQLFlagConstants LslFlag { get; set; }
        double Max { get; set; }
        SQLFlagConstants MaxFlag { get; set; }
        double Mean { get; set; }
        SQLFlagConstants MeanFlag { get; set; }
        double Min { get; set; }
        SQLFlagConstants MinFlag { get; set; }
        int Oor { get; set; }
        SQLFlagConstants OorFlag { get; set; }
        int Oos { get; set; }
        SQLFlagConstants OosFlag { get; set; }
        int Part { get; set; }
        SQLFlagConstants PartFlag { get; set; }
        double Pp { get; set; }
        SQLFlagConstants PpFlag { get; set; }
        double Ppk { get; set; }
        SQLFlagConstants PpkFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        int Size { get; set; }
        SQLFlagConstants SizeFlag { get; set; }
        double Sp { get; set; }
        SQLFlagConstants SpFlag { get; set; }
        System.DateTime Sttm { get; set; }
        SQLFlagConstants SttmFlag { get; set; }
        double Tar { get; set; }
        SQLFlagConstants TarFlag { get; set; }
        int Test { get; set; }
        SQLFlagConstants TestFlag { get; set; }
        System.DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        double Url { get; set; }
        SQLFlagConstants UrlFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
        double Usl { get; set; }
        SQLFlagConstants UslFlag { get; set; }
    }
    
    /// <summary>
    ///Provides a list of key characteristic categories (KeyChrCat records).
    ///</summary>
    [ComImport()]
    [Guid("726FFA1E-2FD4-42BD-966C-2AAA2BCA663E")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _KeyChrCat {
        
        /// <summary>
        ///Clears all list entries.
        ///</summary>
        [DispId(1610809368)]
        void Clear();
        
        /// <summary>
        ///Initializes the SQLFlags items of each KeyChrCat in the list.
        ///</summary>
        [DispId(1610809369)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        ///Adds the current list of KeyChrCats to the database specified.
        ///</summary>
        [DispId(1610809370)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] DatabaseAddConstants Options);
        
        /// <summary>
        ///Adds the current list of KeyChrCats to the database buffer to create a buffer copy of the original records.
        ///</summary>
        [DispId(1610809371)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] DatabaseAddConstants Options);
        
        /// <summary>
        ///Updates all KeyChrCat records in the database with those in the list.
        ///</summary>
        [DispId(1610809372)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        ///Deletes each KeyChrCat in the database that are in the current KeyChrCats list.
        ///</summary>
        [DispId(1610809373)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        ///Deletes each KeyChrCat buffer in the database buffer that are in the current KeyChrCats list.
        ///</summary>
        [DispId(1610809374)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        ///Finds records in the database that match the criteria and retrieves the records into the KeyChrCats list.
        ///</summary>
        [DispId(1610809375)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] int Options);
        
        /// <summary>
        ///Fills the list provided with references to each KeyChrCat in the current KeyChrCats list.
        ///</summary>
        [DispId(1610809376)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        ///Updates the KeyChrCat record matching the unique values in Value.
        ///</summary>
        [DispId(1610809377)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] KeyChrCat Value);
        
        /// <summary>
        ///Adds the specified record to the KeyChrCats object.
        ///</summary>
        [DispId(1610809378)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] KeyChrCat Value);
        
        /// <summary>
        ///Moves to the entry at the specified index in the list.
        ///</summary>
        [DispId(1610809379)]
        bool GotoRec([In()] int Index);
        
        /// <summary>
        ///Moves to the first KeyChrCat in the list.
        ///</summary>
        [DispId(1610809380)]
        bool FirstRec();
        
        /// <summary>
        ///Moves to the next KeyChrCat in the list.
        ///</summary>
        [DispId(1610809381)]
        bool NextRec();
        
        /// <summary>
        ///Moves to the previous KeyChrCat in the list.
        ///</summary>
        [DispId(1610809382)]
        bool PrevRec();
        
        /// <summary>
        ///Moves to the last KeyChrCat in the list.
        ///</summary>
        [DispId(1610809383)]
        bool LastRec();
    }
}
