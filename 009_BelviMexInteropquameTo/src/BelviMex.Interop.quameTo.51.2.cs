/*
 * Declares five COM interfaces through which managed code drives record objects on the COM side,
 * with no managed implementation behind any member. Each interface has the same sixteen methods in
 * the same order: resetting the object, setting flags, database operations that take a Database,
 * copying from another record object, and moving between records. Four of them, all but _HistInfo,
 * also expose record fields, each paired with a SQLFlagConstants flag property. A caller gets one
 * of these interfaces by casting a COM object; every call then crosses into that object.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ComImport with this Guid marks the interface as an existing COM interface with that IID, so
    /// the Guid must match the COM side or casts to it fail with InvalidCastException. No
    /// InterfaceType attribute is given, so the runtime treats the interface as dual and
    /// early-bound calls go through vtable slots in declaration order; reordering, inserting or
    /// removing members shifts every later slot.
    /// </summary>
    [TypeLibType(((short)(4304)))]
    [Guid("D257A25C-5282-43CD-8229-4CF17551554D")]
    [ComImport()]
    public interface _HistInfo {
        
        /// <summary>
        /// InternalCall means there is no managed body; the runtime forwards the call to the COM
        /// object. PreserveSig is not set, so a failing HRESULT surfaces as an exception, apart
        /// from any bool result. The DispIds here run from 1610809358 up to 1610809373 in
        /// declaration order, one per method.
        /// </summary>
        [DispId(1610809358)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        
        /// <summary>
        /// Takes one SQLFlagConstants value, the type used by every XxxFlag property on the other
        /// four interfaces.
        /// </summary>
        [DispId(1610809359)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags(SQLFlagConstants Value);
        
        /// <summary>
        /// DB crosses as a COM interface pointer. The bool result is marshaled from a VARIANT_BOOL.
        /// Options is optional: a C# caller that omits it passes the enum's default value, zero.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809360)]
        bool Add([MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] DatabaseAddConstants Options);
        
        /// <summary>
        /// Same signature as Add, so the compiler cannot catch a call to the wrong one; the two
        /// differ only in DispId and vtable slot.
        /// </summary>
        [DispId(1610809361)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] DatabaseAddConstants Options);
        
        /// <summary>
        /// Edit takes only the Database, with no options argument.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809362)]
        bool Edit([MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809363)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Same signature as Delete, so, as with Add and AddBuffer, only the name and slot tell the
        /// two apart.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809364)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Options here is a plain int, not an enum, so any value compiles; if it is omitted, zero
        /// is passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        bool Find([MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] int Options);
        
        /// <summary>
        /// ListToFill is marshaled as an IDispatch pointer, so whatever is passed must be something
        /// the marshaler can expose through IDispatch; the COM side reaches it late-bound.
        /// </summary>
        [DispId(1610809366)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// HistInfo, without the leading underscore, is a distinct type from this interface, and it
        /// too crosses as an interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface)] HistInfo Value);
        
        /// <summary>
        /// Takes the same HistInfo parameter type as UpdateRec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        void AddRec([MarshalAs(UnmanagedType.Interface)] HistInfo Value);
        
        /// <summary>
        /// Index is a 32-bit int and nothing on the managed side checks its range before the call.
        /// </summary>
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec(int Index);
        
        /// <summary>
        /// FirstRec, NextRec, PrevRec and LastRec take no arguments, so whatever position they work
        /// from is held inside the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        bool NextRec();
        
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        bool LastRec();
    }
    
    /// <summary>
    /// Same sixteen methods as _HistInfo and in the same order, but with DispIds 1610809380 through
    /// 1610809395. DispIds are scoped to each interface, so ranges that overlap across interfaces
    /// do not clash.
    /// </summary>
    [TypeLibType(((short)(4304)))]
    [Guid("52FA8E3E-F3C7-4B8B-A41D-590A6B439684")]
    [ComImport()]
    public interface _JobDat {
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        void Clear();
        
        /// <summary>
        /// Same pattern as in _HistInfo: a single value of the type carried by every flag property
        /// below.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        void InitializeFlags(SQLFlagConstants Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        bool Add([MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        bool AddBuffer([MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        bool Edit([MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        bool Delete([MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809386)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809387)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] int Options);
        
        /// <summary>
        /// As in _HistInfo, ListToFill must be an object that can cross as IDispatch.
        /// </summary>
        [DispId(1610809388)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Takes a JobDat, the type named without the underscore, passed as an interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809389)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface)] JobDat Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809390)]
        void AddRec([MarshalAs(UnmanagedType.Interface)] JobDat Value);
        
        /// <summary>
        /// GotoRec and the four parameterless navigation methods follow the same pattern as in
        /// _HistInfo.
        /// </summary>
        [DispId(1610809391)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec(int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809392)]
        bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809393)]
        bool NextRec();
        
        [DispId(1610809394)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809395)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Each record field is followed by its own SQLFlagConstants property. Field and flag are
        /// separate properties, so writing one is its own COM call and does not touch the other
        /// from the managed side; new fields should keep the same pairing.
        /// </summary>
        SQLFlagConstants AbbrFlag { get; set; }
        /// <summary>
        /// Buffer has no flag companion, unlike the record fields around it.
        /// </summary>
        int Buffer { get; set; }
        /// <summary>
        /// CountRec is read-only and returns a VARIANT marshaled to object through
        /// UnmanagedType.Struct, so the caller gets a boxed value and must check its runtime type
        /// before converting it. _JobGrp gives CountRec the same DispId.
        /// </summary>
        [DispId(1745027072)]
        object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// DateTime fields cross as OLE Automation DATE values.
        /// </summary>
        DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Fctr is a double and carries the same DispId here as in _JobGrp.
        /// </summary>
        [DispId(1745027080)]
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        DateTime Fntm { get; set; }
        SQLFlagConstants FntmFlag { get; set; }
        DateTime Hold { get; set; }
        SQLFlagConstants HoldFlag { get; set; }
        /// <summary>
        /// Jbgp has a different DispId here (1745027096) than in _JobGrp (1745027092); the numbers
        /// are per interface, so each must match its own COM type.
        /// </summary>
        [DispId(1745027096)]
        int Jbgp { get; set; }
        SQLFlagConstants JbgpFlag { get; set; }
        /// <summary>
        /// Where both a field and its flag have DispIds, the flag takes the next number: Job is
        /// 1745027104 and JobFlag is 1745027105, and Name and NameFlag below follow the same rule.
        /// </summary>
        [DispId(1745027104)]
        int Job { get; set; }
        [DispId(1745027105)]
        SQLFlagConstants JobFlag { get; set; }
        /// <summary>
        /// Name is marshaled as a BSTR in both directions, on get through the return attribute and
        /// on set through the param attribute.
        /// </summary>
        [DispId(1745027094)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027095)]
        SQLFlagConstants NameFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        int Site { get; set; }
        SQLFlagConstants SiteFlag { get; set; }
        int Stat { get; set; }
        SQLFlagConstants StatFlag { get; set; }
        [DispId(1745027088)]
        DateTime Sttm { get; set; }
        SQLFlagConstants SttmFlag { get; set; }
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants TextFlag { get; set; }
        DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }
    
    /// <summary>
    /// Same sixteen methods again, here at DispIds 1610809364 through 1610809379, which overlap
    /// _HistInfo's numbers without conflict. Its fields are all int or DateTime; it has no string
    /// fields and no CountRec.
    /// </summary>
    [TypeLibType(((short)(4304)))]
    [Guid("69A09B76-E4E1-425C-ABB6-CA40760C2F10")]
    [ComImport()]
    public interface _JobDsc {
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809364)]
        void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        void InitializeFlags(SQLFlagConstants Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        bool Add([MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] DatabaseAddConstants Options);
        
        [DispId(1610809367)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] DatabaseAddConstants Options);
        
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Find again takes a plain int Options that defaults to zero when it is omitted.
        /// </summary>
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] int Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        bool FillList([MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Takes a JobDsc, passed as an interface pointer.
        /// </summary>
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface)] JobDsc Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        void AddRec([MarshalAs(UnmanagedType.Interface)] JobDsc Value);
        
        /// <summary>
        /// GotoRec and the four navigation methods after it match those in the other interfaces.
        /// </summary>
        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec(int Index);
        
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
        int Buffer { get; set; }
        /// <summary>
        /// Crtm, Edtm and Trtm cross as OLE Automation DATE values, each with its own flag.
        /// </summary>
        DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        /// <summary>
        /// Desc and Jbds are int fields, each with a flag property right after it.
        /// </summary>
        int Desc { get; set; }
        SQLFlagConstants DescFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        int Jbds { get; set; }
        SQLFlagConstants JbdsFlag { get; set; }
        /// <summary>
        /// Job appears here as an int field with a flag, as it does in _JobDat and _JobOp.
        /// </summary>
        int Job { get; set; }
        SQLFlagConstants JobFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }
    
    /// <summary>
    /// Same method set, at DispIds 1610809368 through 1610809383.
    /// </summary>
    [TypeLibType(((short)(4304)))]
    [Guid("4892CFCC-155A-4CF2-AE15-9A31A2E0EEA0")]
    [ComImport()]
    public interface _JobGrp {
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        void Clear();
        
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags(SQLFlagConstants Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        bool Add([MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] DatabaseAddConstants Options);
        
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] DatabaseAddConstants Options);
        
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        bool Delete([MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// As in the other interfaces, Options is an int and is zero when omitted.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        bool Find([MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] int Options);
        
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Takes a JobGrp, passed as an interface pointer.
        /// </summary>
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface)] JobGrp Value);
        
        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([MarshalAs(UnmanagedType.Interface)] JobGrp Value);
        
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec(int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        bool NextRec();
        
        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants AbbrFlag { get; set; }
        int Buffer { get; set; }
        /// <summary>
        /// Same read-only VARIANT getter as in _JobDat, with the same DispId.
        /// </summary>
        [DispId(1745027072)]
        object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        [DispId(1745027080)]
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        /// <summary>
        /// Jbgp is 1745027092 and JbgpFlag 1745027093, so each flag again sits one DispId after its
        /// field.
        /// </summary>
        [DispId(1745027092)]
        int Jbgp { get; set; }
        [DispId(1745027093)]
        SQLFlagConstants JbgpFlag { get; set; }
        /// <summary>
        /// Name is 1745027086 and NameFlag 1745027087, marshaled as a BSTR like the other string
        /// fields.
        /// </summary>
        [DispId(1745027086)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027087)]
        SQLFlagConstants NameFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        /// <summary>
        /// Text has no DispId, unlike Name, and is likewise marshaled as a BSTR.
        /// </summary>
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants TextFlag { get; set; }
        DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }
    
    /// <summary>
    /// Same method set, at DispIds 1610809376 through 1610809391. It has no CountRec and no
    /// property carries a DispId.
    /// </summary>
    [TypeLibType(((short)(4304)))]
    [Guid("9E30E131-C6CC-4869-B1F0-3E3E2472BA4F")]
    [ComImport()]
    public interface _JobOp {
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        void Clear();
        
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags(SQLFlagConstants Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        bool Add([MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        bool AddBuffer([MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        bool Edit([MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        bool Delete([MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        bool Find([MarshalAs(UnmanagedType.Interface)] Database DB, [Optional] int Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        bool FillList([MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Takes a JobOp, passed as an interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface)] JobOp Value);
        
        [DispId(1610809386)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([MarshalAs(UnmanagedType.Interface)] JobOp Value);
        
        /// <summary>
        /// GotoRec and the four navigation methods after it follow the same pattern as elsewhere.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809387)]
        bool GotoRec(int Index);
        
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
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants AbbrFlag { get; set; }
        int Buffer { get; set; }
        /// <summary>
        /// Closed, and Opened further down, are DateTime fields marshaled as DATE, each with its
        /// own flag.
        /// </summary>
        DateTime Closed { get; set; }
        SQLFlagConstants ClosedFlag { get; set; }
        DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Jbop and Job are separate int fields, each with its own flag.
        /// </summary>
        int Jbop { get; set; }
        SQLFlagConstants JbopFlag { get; set; }
        int Job { get; set; }
        SQLFlagConstants JobFlag { get; set; }
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants NameFlag { get; set; }
        DateTime Opened { get; set; }
        SQLFlagConstants OpenedFlag { get; set; }
        /// <summary>
        /// Opno and Part are int fields with flags, following the same field-then-flag order as the
        /// rest of the list.
        /// </summary>
        int Opno { get; set; }
        SQLFlagConstants OpnoFlag { get; set; }
        int Part { get; set; }
        SQLFlagConstants PartFlag { get; set; }
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants TextFlag { get; set; }
        /// <summary>
        /// Trtm, like the other DateTime fields, crosses as DATE; the list ends with User and its
        /// flag, as in the other three interfaces that declare fields.
        /// </summary>
        DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }
}
