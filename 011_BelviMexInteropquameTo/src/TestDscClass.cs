/*
 * Exposes a COM class that declares only the shared record methods, with AddRec and UpdateRec
 * typed to TestDsc and no data properties in this class. Each member is extern and runs in the COM
 * object, so the bool results are the only outcome visible on this side.
 */
namespace BelviMex.Interop.quameTo
{
	using System;
	using System.Runtime.InteropServices;

	/// <summary>
	/// Creating an instance starts the COM object registered under this Guid; if that class is not
	/// registered, construction throws a COMException.
	/// </summary>
	[ComImport()]
	[Guid("A5E4A4AF-832D-4A2A-AEA9-35069C619E2A")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	public class TestDscClass : _TestDsc, TestDsc
	{
		/// <summary>
		/// The DispIds run consecutively from Clear to LastRec, sixteen in all, and must stay in
		/// step with the COM type information.
		/// </summary>
		[DispId(1610809366)]
		public virtual extern void Clear();
		[DispId(1610809367)]
		public virtual extern void InitializeFlags([In()] BelviMex.Interop.quameTo.SQLFlagConstants Value);
		[DispId(1610809368)]
		public virtual extern bool Add([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [Optional()][In()] BelviMex.Interop.quameTo.DatabaseAddConstants Options);
		[DispId(1610809369)]
		public virtual extern bool AddBuffer([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [Optional()][In()] BelviMex.Interop.quameTo.DatabaseAddConstants Options);
		[DispId(1610809370)]
		public virtual extern bool Edit([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB);
		[DispId(1610809371)]
		public virtual extern bool Delete([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB);
		[DispId(1610809372)]
		public virtual extern bool DeleteBuffer([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB);
		[DispId(1610809373)]
		public virtual extern bool Find([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [Optional()][In()] int Options);
		/// <summary>
		/// FillList hands ListToFill over through its IDispatch interface, so the list object must
		/// expose one.
		/// </summary>
		[DispId(1610809374)]
		public virtual extern bool FillList([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [In()][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		[DispId(1610809375)]
		public virtual extern void UpdateRec([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.TestDsc Value);
		[DispId(1610809376)]
		public virtual extern void AddRec([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.TestDsc Value);
		[DispId(1610809377)]
		public virtual extern bool GotoRec([In()] int Index);
		[DispId(1610809378)]
		public virtual extern bool FirstRec();
		[DispId(1610809379)]
		public virtual extern bool NextRec();
		[DispId(1610809380)]
		public virtual extern bool PrevRec();
		[DispId(1610809381)]
		public virtual extern bool LastRec();
	}
}
