#pragma warning disable 1591

namespace quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ClassInterface value 0 is ClassInterfaceType.None, so no class interface is generated and
    /// callers reach the object only through _RfcInf and RfcInf. FCanCreate marks the coclass as
    /// creatable, so new RfcInfClass() creates the COM object rather than a managed one.
    /// </summary>
    [ComImport]
    [ClassInterface((short) 0)]
    [Guid("BB216E9D-B075-485F-B42E-0048D00675C6")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class RfcInfClass : _RfcInf, RfcInf
    {
        /// <summary>
        /// InternalCall with MethodCodeType.Runtime means there is no managed body: the runtime
        /// routes the call to the COM object, and a failing HRESULT comes back as a thrown
        /// exception. The DispIds in this class run in consecutive order from Clear to LastRec, and
        /// the dispatch binding depends on them, so a new member needs its own unused DispId rather
        /// than a shifted sequence.
        /// </summary>
        [DispId(1610809362)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();

        /// <summary>
        /// The parameter is typed as SQLFlagConstants, but values built with | still pass as their
        /// underlying int. For example, WhereEqual | ReturnField reaches the COM side as 0x11.
        /// </summary>
        [DispId(1610809363)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// The Database argument is marshaled as a COM interface pointer, so it must be a COM
        /// object that implements Database. Options is marked [Optional]; a C# caller that leaves
        /// it out passes the enum's default value of zero.
        /// </summary>
        [DispId(1610809364)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Add(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In, Optional] DatabaseAddConstants Options);

        /// <summary>
        /// The signature and marshaling are the same as Add's. Any difference between the two lies
        /// in the COM object reached through DispId 1610809365.
        /// </summary>
        [DispId(1610809365)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool AddBuffer(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In, Optional] DatabaseAddConstants Options);

        /// <summary>
        /// Edit, Delete and DeleteBuffer each take only the Database interface and return the COM
        /// member's bool result directly.
        /// </summary>
        [DispId(1610809366)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809367)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Options here is a plain int rather than an enum, so any integer reaches the COM side
        /// unchecked. If it is omitted, zero is passed.
        /// </summary>
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Find(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In, Optional] int Options);

        /// <summary>
        /// ListToFill is marshaled as an IDispatch pointer, so the object passed in must be
        /// COM-visible and support late binding. A managed object without that support fails at the
        /// call.
        /// </summary>
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool FillList(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// The argument is typed to the record's own RfcInf interface, so another instance of this
        /// class, or any COM object that implements RfcInf, can be passed.
        /// </summary>
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] RfcInf Value);

        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] RfcInf Value);

        /// <summary>
        /// Index is passed by value as a 32-bit int. The class itself does no range check, so the
        /// handling of out-of-range values is left to the COM object's bool result.
        /// </summary>
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GotoRec([In] int Index);

        /// <summary>
        /// FirstRec, NextRec, PrevRec and LastRec take no arguments and return the COM member's
        /// bool.
        /// </summary>
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool FirstRec();

        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool NextRec();

        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool PrevRec();

        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// RuleDefClass has the same members and order as RfcInfClass, but its DispIds start at
    /// 1610809372. DispIds are looked up per class, so each class keeps its own numbers and they
    /// cannot be copied from another class.
    /// </summary>
    [ComImport]
    [Guid("C1FF8322-17F1-41D6-9208-AFCF88353048")]
    [ClassInterface((short) 0)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class RuleDefClass : _RuleDef, RuleDef
    {
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();

        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Add(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In, Optional] DatabaseAddConstants Options);

        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool AddBuffer(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In, Optional] DatabaseAddConstants Options);

        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Find(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In, Optional] int Options);

        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool FillList(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// UpdateRec and AddRec here are typed to RuleDef, so a record object of a different class
        /// is rejected at compile time.
        /// </summary>
        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] RuleDef Value);

        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] RuleDef Value);

        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GotoRec([In] int Index);

        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool FirstRec();

        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool NextRec();

        [DispId(1610809386)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool PrevRec();

        [DispId(1610809387)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// This class has a much smaller surface: three int properties, each exposed as a get_/set_
    /// pair, and a Find that takes only a Database.
    /// </summary>
    [ComImport]
    [Guid("280AA6A1-BBF3-4556-847C-6F6F0E3ED8B6")]
    [ClassInterface((short) 0)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class SPCMailRecipientClass : _SPCMailRecipient, SPCMailRecipient
    {
        /// <summary>
        /// SpecialName marks set_PartID and get_PartID as property accessors, and the two share
        /// DispId 1745027075 so COM sees one property. The setter takes its value by [In, Out] ref,
        /// which means the COM side may write a changed value back into the caller's variable.
        /// </summary>
        [DispId(1745027075)]
        [SpecialName]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void set_PartID([In, Out] ref int p0);

        /// <summary>
        /// The getter returns the int held by the COM object; there is no managed field behind it.
        /// </summary>
        [DispId(1745027075)]
        [SpecialName]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int get_PartID();

        /// <summary>
        /// Like PartID, the ProcessID accessors share one DispId, and the setter's ref parameter
        /// can be updated by the COM call.
        /// </summary>
        [DispId(1745027074)]
        [SpecialName]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void set_ProcessID([In, Out] ref int p0);

        [DispId(1745027074)]
        [SpecialName]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int get_ProcessID();

        [DispId(1745027073)]
        [SpecialName]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void set_TestID([In, Out] ref int p0);

        [DispId(1745027073)]
        [SpecialName]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int get_TestID();

        /// <summary>
        /// This Find takes no Options argument. The parameter is named Database after its type, so
        /// inside any managed caller the name and the type read the same.
        /// </summary>
        [DispId(1610809348)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database Database);
    }

    /// <summary>
    /// The enum has no [Flags] attribute, yet some of its values are single bits meant to be
    /// combined with |.
    /// </summary>
    [Guid("A5075C9F-1045-43F4-928B-CB2D155D46F3")]
    public enum SQLFlagConstants
    {
        /// <summary>
        /// Zero is the enum's default, so an uninitialized SQLFlagConstants variable holds
        /// NoSQLFlags.
        /// </summary>
        NoSQLFlags = 0,
        WhereEqual = 1,
        WhereGreater = 2,
        /// <summary>
        /// The comparison values 1 to 6 and 9 are codes rather than separate bits.
        /// WhereGreaterEqual (3) has the same bits as WhereEqual | WhereGreater, so OR-ing two
        /// comparison codes yields a different member, not both comparisons.
        /// </summary>
        WhereGreaterEqual = 3,
        WhereLess = 4,
        WhereLessEqual = 5,
        WhereNotEqual = 6,
        /// <summary>
        /// WhereBitSet is 8 and WhereBetween is 9, so WhereBetween has the same bits as WhereBitSet
        /// | WhereEqual.
        /// </summary>
        WhereBitSet = 8,
        WhereBetween = 9,
        /// <summary>
        /// From 0x10 upward, each value is a distinct bit above the comparison range 0 to 0xF.
        /// These bits can be OR-ed with one comparison code without clashing, for example WhereLess
        /// | OrderByAscending = 0x104.
        /// </summary>
        ReturnField = 0x10,
        UpdateField = 0x20,
        ReturnItemData = 0x40,
        OrderByAscending = 0x100,
        OrderByDescending = 0x200,
    }

    /// <summary>
    /// SecuInfClass follows the same layout as the other record classes, with DispIds from
    /// 1610809374 to 1610809389. The swapped attribute order on some members has no effect.
    /// </summary>
    [ComImport]
    [Guid("A74BFBE0-47F8-4FC7-8384-422A78CFA4CD")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface((short) 0)]
    public class SecuInfClass : _SecuInf, SecuInf
    {
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();

        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Add(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In, Optional] DatabaseAddConstants Options);

        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool AddBuffer(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In, Optional] DatabaseAddConstants Options);

        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Find(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In, Optional] int Options);

        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool FillList(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SecuInf Value);

        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] SecuInf Value);

        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GotoRec([In] int Index);

        [DispId(1610809386)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool FirstRec();

        /// <summary>
        /// Attribute order is not significant here; the DispId alone binds NextRec to its COM
        /// member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(1610809387)]
        public virtual extern bool NextRec();

        [DispId(1610809388)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool PrevRec();

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(1610809389)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// SecuXtrClass follows the same layout again, with DispIds from 1610809376 to 1610809391, so
    /// its numbers overlap those of the other record classes. That is allowed because each DispId
    /// is resolved against this class's own interface.
    /// </summary>
    [ComImport]
    [Guid("8FD8F0C6-FD3A-445A-A890-4BAA08D50A81")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface((short) 0)]
    public class SecuXtrClass : _SecuXtr, SecuXtr
    {
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(1610809377)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Add(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In, Optional] DatabaseAddConstants Options);

        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool AddBuffer(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In, Optional] DatabaseAddConstants Options);

        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Find(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In, Optional] int Options);

        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool FillList(
            [In, MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// UpdateRec and AddRec take a SecuXtr, not a SecuInf, even though the two classes share
        /// method names.
        /// </summary>
        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SecuXtr Value);

        [DispId(1610809386)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] SecuXtr Value);

        [DispId(1610809387)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GotoRec([In] int Index);

        [DispId(1610809388)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(1610809389)]
        public virtual extern bool NextRec();

        [DispId(1610809390)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool PrevRec();

        [DispId(1610809391)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// The values form four groups, System, GTS, SPC and MSA, and each group restarts at 1. A bare
    /// number therefore does not identify its group: 1 is SystemUser, GTSUser, SPCUser and MSAUser
    /// at once. Enum.ToString on such a value may return any of the matching names.
    /// </summary>
    [Guid("AB54D5BE-0B9F-4716-97C9-A9C5F7E88F61")]
    public enum SecurityPrivilegeTypes
    {
        /// <summary>
        /// The System group runs as single bits from 1 to 0x400.
        /// </summary>
        SystemUser = 1,
        SystemTableAdd = 2,
        SystemTableEdit = 4,
        SystemTableDelete = 8,
        SystemDataselectDelete = 0x10,
        SystemDatabaseInitialize = 0x20,
        SystemRebuildKeys = 0x40,
        SystemAddEmployee = 0x80,
        SystemEditEmployee = 0x100,
        SystemDeleteEmployee = 0x200,
        SystemEditEmployeeSecurity = 0x400,
        /// <summary>
        /// The GTS group reuses bits from 1 to 0x800, so a mask built from its values cannot be
        /// told apart from a System mask by value alone.
        /// </summary>
        GTSUser = 1,
        GTSMove = 2,
        GTSCalibrate = 4,
        GTSAddGage = 8,
        GTSEditGage = 0x10,
        GTSAddEditGageType = 0x20,
        GTSAddEditGageModel = 0x40,
        GTSAddEditProcedureRequirements = 0x80,
        GTSAddEditEmployee = 0x100,
        GTSAddEditCompany = 0x200,
        GTSAddEditLocations = 0x400,
        GTSPreferences = 0x800,
        /// <summary>
        /// The SPC group runs as single bits from 1 to 0x1000000, except SPCAddEditEmail.
        /// </summary>
        SPCUser = 1,
        SPCAddSubgroup = 2,
        SPCDisableSubgroup = 4,
        SPCEditSubgroup = 8,
        SPCDeleteSubgroup = 0x10,
        SPCAddEvent = 0x20,
        SPCDeleteEvent = 0x40,
        SPCAddEventAcc = 0x80,
        SPCAddEventCac = 0x100,
        SPCCreateProject = 0x200,
        SPCPreferences = 0x400,
        SPCAddEditDefOpp = 0x800,
        SPCAddEditSpecLim = 0x1000,
        SPCAddEditCtrlLim = 0x2000,
        SPCAddEditAlarmRule = 0x4000,
        /// <summary>
        /// As a 32-bit int, -32768 is 0xFFFF8000, so besides bit 0x8000 it has every bit from
        /// 0x10000 upward set. As a result, (mask &amp; SPCAddEditEmail) != 0 is also true for a
        /// mask holding only SPCAddEditEmployee (0x10000).
        /// </summary>
        SPCAddEditEmail = -32768,
        /// <summary>
        /// From here on the SPC values return to single bits, continuing the doubling from 0x10000.
        /// </summary>
        SPCAddEditEmployee = 0x10000,
        SPCAddEditCompany = 0x20000,
        SPCAddEditPart = 0x40000,
        SPCAddEditProcess = 0x80000,
        SPCAddEditTest = 0x100000,
        SPCAddEditDescriptors = 0x200000,
        SPCAddEditDefects = 0x400000,
        SPCAddEditAcc = 0x800000,
        SPCAddEditCac = 0x1000000,
        /// <summary>
        /// The MSA group runs as single bits from 1 to 0x40, sharing its numbers with the first
        /// members of the other three groups.
        /// </summary>
        MSAUser = 1,
        MSAAddStudy = 2,
        MSAEditStudy = 4,
        MSADeleteStudy = 8,
        MSACreateProject = 0x10,
        MSAPreferences = 0x20,
        MSAAddEditSpecLim = 0x40,
    }
}
