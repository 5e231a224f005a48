/*
 * Declares five COM interfaces that managed code uses to call into a native component. The runtime
 * dispatches each call by the member's DispId, or by its vtable slot when early bound. Each
 * interface has Clear and InitializeFlags, which take no Database, data methods that take a
 * quameTo.Database, and argument-free cursor methods that return bool. _KpiStatView has no Add,
 * AddBuffer, Edit, Delete or DeleteBuffer. The other four declare all sixteen members.
 */
namespace BelviMex.Interop.quameTo
{
	using System;
	using System.Runtime.InteropServices;

	/// <summary>
	/// ComImport makes the runtime treat this as an existing COM interface identified by this Guid.
	/// A cast of a native object to it fails unless the object answers to this IID. TypeLibType
	/// 4304 is 0x10D0, the TypeLibTypeFlags sum FDispatchable (4096) + FNonExtensible (128) + FDual
	/// (64) + FHidden (16).
	/// </summary>
	[Guid("6CBD6720-BC50-4ACF-A1A7-459175149ABD")]
	[TypeLibType((short)4304)]
	[ComImport()]
	public interface _KpiStatView
	{
		/// <summary>
		/// Keep the members in this order. For a ComImport interface the runtime lays out vtable
		/// slots in declaration order, so inserting, removing or reordering a method shifts every
		/// later slot. The DispIds here run consecutively from 1610809368 to 1610809378.
		/// </summary>
		[DispId(1610809368)]
		void Clear();
		[DispId(1610809369)]
		void InitializeFlags([In()] quameTo.SQLFlagConstants Value);
		/// <summary>
		/// Options is marked Optional, so callers may omit it. DB is marshaled as an interface
		/// pointer, and as with every In parameter here, it is marshaled only from caller to
		/// callee.
		/// </summary>
		[DispId(1610809370)]
		bool Find([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()][In()] System.Int32 Options);
		/// <summary>
		/// ListToFill is typed object but marshaled as IDispatch, so the argument must be a
		/// COM-visible object that exposes IDispatch.
		/// </summary>
		[DispId(1610809371)]
		bool FillList([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In()][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		[DispId(1610809372)]
		void UpdateRec([In()][MarshalAs(UnmanagedType.Interface)] quameTo.KpiStatView Value);
		/// <summary>
		/// UpdateRec and AddRec take another object of the matching record type rather than a
		/// Database. They return void, so unlike Find and FillList they give the caller no bool.
		/// </summary>
		[DispId(1610809373)]
		void AddRec([In()][MarshalAs(UnmanagedType.Interface)] quameTo.KpiStatView Value);
		/// <summary>
		/// Index is passed by value as a 32-bit int, and the outcome comes back only as the bool
		/// result.
		/// </summary>
		[DispId(1610809374)]
		bool GotoRec([In()] System.Int32 Index);
		[DispId(1610809375)]
		bool FirstRec();
		[DispId(1610809376)]
		bool NextRec();
		[DispId(1610809377)]
		bool PrevRec();
		[DispId(1610809378)]
		bool LastRec();
	}
	
	[Guid("0904A099-7A51-47CE-AB19-DBEFA291067E")]
	[TypeLibType((short)4304)]
	[ComImport()]
	public interface _LngDat
	{
		/// <summary>
		/// The same names carry different DispIds than in _KpiStatView: Clear is 1610809370 here
		/// and 1610809368 there. IDs therefore cannot be copied between interfaces.
		/// </summary>
		[DispId(1610809370)]
		void Clear();
		[DispId(1610809371)]
		void InitializeFlags([In()] quameTo.SQLFlagConstants Value);
		/// <summary>
		/// Add and AddBuffer type Options as DatabaseAddConstants, not Int32 as Find does. The enum
		/// is marshaled as its underlying integer.
		/// </summary>
		[DispId(1610809372)]
		bool Add([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()][In()] quameTo.DatabaseAddConstants Options);
		[DispId(1610809373)]
		bool AddBuffer([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()][In()] quameTo.DatabaseAddConstants Options);
		/// <summary>
		/// Edit, Delete and DeleteBuffer take only the Database, with no optional argument.
		/// </summary>
		[DispId(1610809374)]
		bool Edit([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
		[DispId(1610809375)]
		bool Delete([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
		[DispId(1610809376)]
		bool DeleteBuffer([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
		[DispId(1610809377)]
		bool Find([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()][In()] System.Int32 Options);
		[DispId(1610809378)]
		bool FillList([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In()][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		[DispId(1610809379)]
		void UpdateRec([In()][MarshalAs(UnmanagedType.Interface)] quameTo.LngDat Value);
		[DispId(1610809380)]
		void AddRec([In()][MarshalAs(UnmanagedType.Interface)] quameTo.LngDat Value);
		[DispId(1610809381)]
		bool GotoRec([In()] System.Int32 Index);
		[DispId(1610809382)]
		bool FirstRec();
		[DispId(1610809383)]
		bool NextRec();
		[DispId(1610809384)]
		bool PrevRec();
		[DispId(1610809385)]
		bool LastRec();
	}
	
	[Guid("BFD75DE8-0235-4B5A-8A90-772714A4500D")]
	[TypeLibType((short)4304)]
	[ComImport()]
	public interface _LngTyp
	{
		/// <summary>
		/// This interface has the same sixteen members as _LngDat, but its numbering starts lower,
		/// running from 1610809366 to 1610809381.
		/// </summary>
		[DispId(1610809366)]
		void Clear();
		[DispId(1610809367)]
		void InitializeFlags([In()] quameTo.SQLFlagConstants Value);
		[DispId(1610809368)]
		bool Add([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()][In()] quameTo.DatabaseAddConstants Options);
		[DispId(1610809369)]
		bool AddBuffer([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()][In()] quameTo.DatabaseAddConstants Options);
		[DispId(1610809370)]
		bool Edit([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
		[DispId(1610809371)]
		bool Delete([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
		[DispId(1610809372)]
		bool DeleteBuffer([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
		[DispId(1610809373)]
		bool Find([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()][In()] System.Int32 Options);
		[DispId(1610809374)]
		bool FillList([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In()][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// The parameter is typed LngTyp, so the compiler rejects an object of another record type
		/// here.
		/// </summary>
		[DispId(1610809375)]
		void UpdateRec([In()][MarshalAs(UnmanagedType.Interface)] quameTo.LngTyp Value);
		[DispId(1610809376)]
		void AddRec([In()][MarshalAs(UnmanagedType.Interface)] quameTo.LngTyp Value);
		[DispId(1610809377)]
		bool GotoRec([In()] System.Int32 Index);
		[DispId(1610809378)]
		bool FirstRec();
		[DispId(1610809379)]
		bool NextRec();
		[DispId(1610809380)]
		bool PrevRec();
		[DispId(1610809381)]
		bool LastRec();
	}
	
	[Guid("C9734597-021E-4D53-9A8E-5427A9A5A897")]
	[TypeLibType((short)4304)]
	[ComImport()]
	public interface _LotAcReq
	{
		/// <summary>
		/// DispIds here run from 1610809378 to 1610809393, the highest range of the five
		/// interfaces.
		/// </summary>
		[DispId(1610809378)]
		void Clear();
		[DispId(1610809379)]
		void InitializeFlags([In()] quameTo.SQLFlagConstants Value);
		[DispId(1610809380)]
		bool Add([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()][In()] quameTo.DatabaseAddConstants Options);
		[DispId(1610809381)]
		bool AddBuffer([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()][In()] quameTo.DatabaseAddConstants Options);
		[DispId(1610809382)]
		bool Edit([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
		[DispId(1610809383)]
		bool Delete([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
		[DispId(1610809384)]
		bool DeleteBuffer([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
		[DispId(1610809385)]
		bool Find([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()][In()] System.Int32 Options);
		[DispId(1610809386)]
		bool FillList([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In()][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		[DispId(1610809387)]
		void UpdateRec([In()][MarshalAs(UnmanagedType.Interface)] quameTo.LotAcReq Value);
		[DispId(1610809388)]
		void AddRec([In()][MarshalAs(UnmanagedType.Interface)] quameTo.LotAcReq Value);
		[DispId(1610809389)]
		bool GotoRec([In()] System.Int32 Index);
		[DispId(1610809390)]
		bool FirstRec();
		[DispId(1610809391)]
		bool NextRec();
		[DispId(1610809392)]
		bool PrevRec();
		[DispId(1610809393)]
		bool LastRec();
	}
	
	[Guid("4A7E2C89-66BA-48F3-9DE9-0D8038D358B7")]
	[TypeLibType((short)4304)]
	[ComImport()]
	public interface _LotAcSum
	{
		/// <summary>
		/// These DispIds match _LngDat exactly (1610809370 to 1610809385), but the Guid differs, so
		/// the runtime tells the two apart by IID.
		/// </summary>
		[DispId(1610809370)]
		void Clear();
		[DispId(1610809371)]
		void InitializeFlags([In()] quameTo.SQLFlagConstants Value);
		[DispId(1610809372)]
		bool Add([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()][In()] quameTo.DatabaseAddConstants Options);
		[DispId(1610809373)]
		bool AddBuffer([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()][In()] quameTo.DatabaseAddConstants Options);
		[DispId(1610809374)]
		bool Edit([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
		[DispId(1610809375)]
		bool Delete([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
		[DispId(1610809376)]
		bool DeleteBuffer([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
		[DispId(1610809377)]
		bool Find([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [Optional()][In()] System.Int32 Options);
		[DispId(1610809378)]
		bool FillList([In()][MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In()][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		[DispId(1610809379)]
		void UpdateRec([In()][MarshalAs(UnmanagedType.Interface)] quameTo.LotAcSum Value);
		[DispId(1610809380)]
		void AddRec([In()][MarshalAs(UnmanagedType.Interface)] quameTo.LotAcSum Value);
		[DispId(1610809381)]
		bool GotoRec([In()] System.Int32 Index);
		/// <summary>
		/// The cursor methods take no arguments, and an interface holds no fields. Any record
		/// position they use therefore lives in the native object between calls.
		/// </summary>
		[DispId(1610809382)]
		bool FirstRec();
		[DispId(1610809383)]
		bool NextRec();
		[DispId(1610809384)]
		bool PrevRec();
		[DispId(1610809385)]
		bool LastRec();
	}
}
