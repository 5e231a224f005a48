#pragma warning disable CS1591
namespace quameTo {

	/// <summary>
	/// Because of ComImport, new SpecLimClass() asks COM to create the class whose CLSID is the
	/// Guid below, so changing that Guid points the type at a different COM class. TypeLibType 2 is
	/// the FCanCreate flag. ClassInterface 0 is ClassInterfaceType.None, so no class interface is
	/// generated and callers reach the members only through _SpecLim and SpecLim.
	/// </summary>
	[System.Runtime.InteropServices.ComImport]
	[System.Runtime.InteropServices.Guid("CA870456-F348-4AC1-97AD-5EE6D4D954E0")]
	[System.Runtime.InteropServices.TypeLibType((short)2)]
	[System.Runtime.InteropServices.ClassInterface((short)0)]
	public class SpecLimClass : _SpecLim, SpecLim
	{
		/// <summary>
		/// Each DispId must match the member's dispatch identifier in the COM type library, because
		/// late-bound callers find members by these numbers. Editing one rebinds or breaks that
		/// call. The values here run one by one from 1610809418 for Clear to 1610809433 for
		/// LastRec, in declaration order.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809418)]
		public virtual extern  void Clear();
		/// <summary>
		/// SQLFlagConstants crosses the COM boundary as its underlying integer, so any bitwise
		/// combination the caller builds reaches the COM side as that number. The In attribute
		/// marks the value as travelling only toward the COM object.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809419)]
		public virtual extern  void InitializeFlags([System.Runtime.InteropServices.In] SQLFlagConstants Value);
		/// <summary>
		/// Options carries the Optional attribute, so C# callers may leave it out; the compiler
		/// then passes default(DatabaseAddConstants), which is 0. DB is marshaled as a COM
		/// interface pointer, so the object passed must implement Database. A failing HRESULT
		/// surfaces as a COMException rather than as a false result.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809420)]
		public virtual extern  bool Add([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
		/// <summary>
		/// Same parameters and marshaling as Add but a separate DispId, so Add and AddBuffer are
		/// distinct COM members even though a call site differs only in the name.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809421)]
		public virtual extern  bool AddBuffer([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
		/// <summary>
		/// Edit, Delete and DeleteBuffer take only the Database, with no Options, so the data they
		/// act on has to come from outside their argument list.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809422)]
		public virtual extern  bool Edit([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809423)]
		public virtual extern  bool Delete([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809424)]
		public virtual extern  bool DeleteBuffer([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
		/// <summary>
		/// Options here is a raw int rather than DatabaseAddConstants, so the compiler does not
		/// check it against any enum; when omitted, 0 is passed.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809425)]
		public virtual extern  bool Find([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Optional()] int Options);
		/// <summary>
		/// ListToFill is typed as object but marshaled as IDispatch, so whatever is passed must be
		/// reachable through IDispatch. A managed object is exposed through its COM-callable
		/// wrapper.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809426)]
		public virtual extern  bool FillList([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, 
																																																								[System.Runtime.InteropServices.In] 
																										[System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// Value is another SpecLim passed as an interface pointer. With a void return there is no
		/// bool to check, so failure can only appear as an exception.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809427)]
		public virtual extern  void UpdateRec([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SpecLim Value);
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809428)]
		public virtual extern  void AddRec([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SpecLim Value);
		/// <summary>
		/// Index crosses as a 32-bit int. Its base and the handling of out-of-range values are
		/// decided by the COM object, not by this declaration.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809429)]
		public virtual extern  bool GotoRec([System.Runtime.InteropServices.In] int Index);
		/// <summary>
		/// FirstRec, NextRec, PrevRec and LastRec take no arguments, so any position they depend on
		/// is held inside this COM instance. Their results therefore depend on the calls made on
		/// the same instance before them.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809430)]
		public virtual extern  bool FirstRec();
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809431)]
		public virtual extern  bool NextRec();
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809432)]
		public virtual extern  bool PrevRec();
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809433)]
		public virtual extern  bool LastRec();
	}
	/// <summary>
	/// Each member is a distinct single bit, so members combine with bitwise OR and are tested with
	/// AND. For example, UseUSL | UseLSL is 2 | 32 = 34, and 34 &amp; UseTAR (8) is 0. No member is
	/// 0. The enum lacks the Flags attribute, so ToString on 34 prints "34" rather than member
	/// names.
	/// </summary>
	[System.Runtime.InteropServices.Guid("82A45732-A976-418D-90AD-2483E77F3A2D")]
	public enum SpecLimUseConstants : int
	{
		UseURL = 1,
		UseUSL = 2,
		UseUGB = 4,
		UseTAR = 8,
		UseLGB = 16,
		UseLSL = 32,
		UseLRL = 64,
		/// <summary>
		/// The bits jump here: 64 is followed by 0x100, leaving 0x80 unused. Later runs start again
		/// at 0x1000 and 0x10000, so the set spans bits 0 to 6, 8 to 9, 12 to 13 and 16 to 17.
		/// </summary>
		UseUWP = 0x100,
		UseLWP = 0x200,
		UseUSG = 0x1000,
		UseLSG = 0x2000,
		/// <summary>
		/// 0x10000 is 65536, so UseUDS | UseLDS is 0x30000 = 196608, which needs more than 16 bits;
		/// the int base type holds it.
		/// </summary>
		UseUDS = 0x10000,
		UseLDS = 0x20000,
	}
	/// <summary>
	/// Members are listed by name, not by value: AccDatIndex, listed first, is 5, while
	/// AccFailIndex is 0. Code must rely on the numeric value, never on a member's position in this
	/// list. A new member needs a number no other member uses.
	/// </summary>
	[System.Runtime.InteropServices.Guid("49EE891D-8247-400F-BE3A-08FE470887B7")]
	public enum TableConstants : int
	{
		AccDatIndex = 5,
		AccFailIndex = 0,
		AccGrpIndex = 6,
		AccLinkIndex = 68,
		AccLinkVIndex = 69,
		AccLogIndex = 1,
		AlrRuleIndex = 2,
		AnalysisInfIndex = 110,
		AnalysisOptIndex = 111,
		AreaInfIndex = 4,
		CacDatIndex = 12,
		CacGrpIndex = 13,
		CalCmtIndex = 7,
		CalDatIndex = 8,
		CalInfIndex = 9,
		CoInfIndex = 10,
		CtrlLimIndex = 11,
		CtrlSgrpIndex = 70,
		DashInfIndex = 123,
		DashInfUsrIndex = 159,
		DashOptIndex = 125,
		DashSecuIndex = 129,
		DbInfIndex = 14,
		DefDatIndex = 16,
		DefGrpIndex = 17,
		DefOppIndex = 15,
		DeptInfIndex = 18,
		DescDatIndex = 20,
		DescGrpIndex = 19,
		DispInfIndex = 127,
		DispOptIndex = 130,
		DivInfIndex = 84,
		DocInfIndex = 106,
		DselAreaIndex = 140,
		DselCoIndex = 138,
		DselDefIndex = 122,
		DselDeptIndex = 139,
		DselDescIndex = 121,
		DselDfgpIndex = 131,
		DselDivIndex = 142,
		DselDsgpIndex = 137,
		DselEmplIndex = 120,
		DselInfIndex = 112,
		DselJbgpIndex = 132,
		DselJobIndex = 117,
		DselLotIndex = 118,
		DselOptIndex = 113,
		DselPartIndex = 114,
		DselPrcsIndex = 115,
		DselPrgpIndex = 136,
		DselPrutIndex = 143,
		DselPtgpIndex = 133,
		DselShftIndex = 119,
		DselShgpIndex = 134,
		DselSiteIndex = 141,
		DselTestIndex = 116,
		DselTsgpIndex = 135,
		EmplCorpViewIndex = 160,
		EmplInfIndex = 22,
		EmplPchIndex = 23,
		EmplSecIndex = 24,
		EmplXtrIndex = 21,
		EvntCmtIndex = 25,
		EvntExtCorpIndex = 150,
		EvntInfIndex = 26,
		GageInfIndex = 27,
		GageLocIndex = 28,
		GageMdlIndex = 29,
		GageMovIndex = 31,
		GageRefIndex = 32,
		GageTypIndex = 38,
		GmdlRefIndex = 30,
		GrrCmtIndex = 33,
		GrrDatIndex = 34,
		GrrExtIndex = 35,
		GrrInfIndex = 36,
		GrrSumIndex = 37,
		HistDatIndex = 91,
		HistDataIndex = 108,
		HistDataViewIndex = 109,
		HistInfoIndex = 107,
		JobDatIndex = 39,
		JobDscIndex = 40,
		JobGrpIndex = 41,
		JobOpIndex = 77,
		JobOpDscIndex = 80,
		JobOpLotIndex = 79,
		JobOpPrcsIndex = 78,
		JobSumIndex = 42,
		KeyChrCatIndex = 152,
		KeyChrDefIndex = 153,
		KeyChrMapIndex = 154,
		KpiStatHdrIndex = 155,
		KpiStatItemIndex = 157,
		KpiStatRowIndex = 156,
		KpiStatViewIndex = 158,
		LngDatIndex = 43,
		LngTypIndex = 44,
		LotAcReqIndex = 82,
		LotAcSumIndex = 83,
		LotSumIndex = 74,
		MeasTypIndex = 45,
		NccLimIndex = 92,
		NetInfIndex = 86,
		PartDatIndex = 47,
		PartGrpIndex = 46,
		PartLotIndex = 73,
		PartRevIndex = 81,
		PartSnIndex = 48,
		PartTestIndex = 90,
		PrcdDatIndex = 49,
		PrcdInfIndex = 50,
		PrcsCorpIndex = 124,
		PrcsDatIndex = 52,
		PrcsGrpIndex = 51,
		PrcsPartMapIndex = 102,
		PrcsStateCorpIndex = 151,
		PrcsStateDefIndex = 94,
		PrcsStateLogIndex = 95,
		PrcsStateTransIndex = 103,
		PrcsUntIndex = 88,
		ProfInfIndex = 145,
		ProfOptIndex = 146,
		RequDatIndex = 53,
		RequInfIndex = 54,
		RfcCodeIndex = 72,
		RfcInfIndex = 71,
		RuleDefIndex = 3,
		SecuInfIndex = 55,
		SecuXtrIndex = 76,
		SgrpCmtIndex = 60,
		SgrpDscIndex = 62,
		SgrpExtIndex = 61,
		SgrpExtCorpIndex = 144,
		SgrpInfIndex = 63,
		SgrpLotIndex = 75,
		SgrpTstIndex = 64,
		ShftDatIndex = 56,
		ShftGrpIndex = 57,
		SiteInfIndex = 85,
		SmplReqIndex = 96,
		SmplReqActCmntIndex = 170,
		SmplReqActDocIndex = 168,
		SmplReqActEvntIndex = 169,
		SmplReqActMsgIndex = 172,
		SmplReqActPsIndex = 167,
		SmplReqActSrIndex = 171,
		SmplReqCoPrIndex = 164,
		SmplReqCoPsIndex = 173,
		SmplReqCoPtIndex = 163,
		SmplReqCoTsIndex = 165,
		SmplReqCoValIndex = 166,
		SmplReqCoactIndex = 162,
		SmplReqDescIndex = 147,
		SmplReqLogIndex = 161,
		SmplReqLoptIndex = 148,
		SmplReqOptIndex = 105,
		SmplReqPartIndex = 97,
		SmplReqPrcsIndex = 98,
		SmplReqStateIndex = 100,
		SmplReqTestIndex = 99,
		SmplReqTestoptIndex = 104,
		SmplReqUsrIndex = 149,
		SmplReqViewIndex = 101,
		SpcMailIndex = 58,
		/// <summary>
		/// SpecLimIndex is 59 and TestDatIndex, further down, is 66; nothing in the code shown ties
		/// these values to the two classes with matching names.
		/// </summary>
		SpecLimIndex = 59,
		TestDatIndex = 66,
		TestGrpIndex = 65,
		UnitTypIndex = 67,
		WidgetInfIndex = 126,
		WidgetOptIndex = 128,
		WkstInfIndex = 87,
		WkstPrcsMapIndex = 93,
		WkstXtrIndex = 89,
	}
	/// <summary>
	/// TableTypeMask is 15, binary 1111, covering the low four bits; 0, 1 and 2 all fit inside it,
	/// so for example 2 &amp; 15 = 2.
	/// </summary>
	[System.Runtime.InteropServices.Guid("48869001-7C17-4ED9-8A0E-920D15A331A6")]
	public enum TableTypes : int
	{
		/// <summary>
		/// Standard is 0, so a bit test such as (v &amp; TableTypeStandard) != 0 is never true.
		/// Comparing the masked value for equality tells the three apart.
		/// </summary>
		TableTypeStandard = 0,
		TableTypeAudit = 1,
		TableTypeArchive = 2,
		TableTypeMask = 15,
	}
	/// <summary>
	/// Built the same way as SpecLimClass, with its own CLSID Guid. new TestDatClass() creates that
	/// COM class, and the members are reached only through _TestDat and TestDat.
	/// </summary>
	[System.Runtime.InteropServices.ComImport]
	[System.Runtime.InteropServices.Guid("573FA86F-EF97-405A-B204-DEDCCA69DA6A")]
	[System.Runtime.InteropServices.TypeLibType((short)2)]
	[System.Runtime.InteropServices.ClassInterface((short)0)]
	public class TestDatClass : _TestDat, TestDat
	{
		/// <summary>
		/// DispIds here run from 1610809378 for Clear to 1610809393 for LastRec. Member for member,
		/// in the same order, each is exactly 40 below its SpecLimClass counterpart, so dispatch
		/// ids from one class do not apply to the other.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809378)]
		public virtual extern  void Clear();
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809379)]
		public virtual extern  void InitializeFlags([System.Runtime.InteropServices.In] SQLFlagConstants Value);
		/// <summary>
		/// Same parameter list and Optional default of 0 as SpecLimClass.Add. The COM object behind
		/// this class decides what the bool means for TestDat data.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809380)]
		public virtual extern  bool Add([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809381)]
		public virtual extern  bool AddBuffer([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809382)]
		public virtual extern  bool Edit([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809383)]
		public virtual extern  bool Delete([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809384)]
		public virtual extern  bool DeleteBuffer([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
		/// <summary>
		/// Unlike Add, whose Options is DatabaseAddConstants, Find takes a raw int that is passed
		/// through unchecked.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809385)]
		public virtual extern  bool Find([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Optional()] int Options);
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809386)]
		public virtual extern  bool FillList([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, 
																																																								[System.Runtime.InteropServices.In] 
																										[System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// UpdateRec and AddRec accept any TestDat implementation, which includes another
		/// TestDatClass instance, because TestDatClass implements TestDat.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809387)]
		public virtual extern  void UpdateRec([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] TestDat Value);
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809388)]
		public virtual extern  void AddRec([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] TestDat Value);
		/// <summary>
		/// As on SpecLimClass, the COM object alone interprets Index, and the bool is the only
		/// result this signature reports.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809389)]
		public virtual extern  bool GotoRec([System.Runtime.InteropServices.In] int Index);
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809390)]
		public virtual extern  bool FirstRec();
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809391)]
		public virtual extern  bool NextRec();
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809392)]
		public virtual extern  bool PrevRec();
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809393)]
		public virtual extern  bool LastRec();
	}
	/// <summary>
	/// The three values are separate bits, so OR gives distinct sums such as Defects | Defectives =
	/// 2 | 4 = 6. Without the Flags attribute, 6 prints as "6". No member is 0, so
	/// default(TestDatTypeConstants) matches none of them.
	/// </summary>
	[System.Runtime.InteropServices.Guid("F11F09D5-DA3E-4D8F-8536-ED05433FCC8A")]
	public enum TestDatTypeConstants : int
	{
		Variable = 1,
		Defects = 2,
		Defectives = 4,
	}

}
