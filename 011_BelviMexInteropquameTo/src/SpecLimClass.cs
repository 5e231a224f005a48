namespace BelviMex.Interop.quameTo
{
	using System;
	using System.Runtime.InteropServices;

	/// <summary>
	/// Runtime-callable wrapper for the engine's spec-limit record. Method bodies live in the COM
	/// object, so these declarations must keep matching its type library.
	/// </summary>
	[ComImport()]
	[Guid("CA870456-F348-4ac1-97AD-5EE6D4D954E0")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	public class SpecLimClass : _SpecLim, SpecLim
	{
		/// <summary>
		/// Dispatch IDs are bound by late-bound callers. Changing one sends calls to a different
		/// method, even if the C# signature still compiles.
		/// </summary>
		[DispId(1610809418)]
		public virtual extern void Clear();
		[DispId(1610809419)]
		public virtual extern void InitializeFlags([In()] BelviMex.Interop.quameTo.SQLFlagConstants Value);
		/// <summary>
		/// Options is optional and may be left out. DB is marshaled as a COM interface, so it must
		/// be an engine Database object, not a managed look-alike.
		/// </summary>
		[DispId(1610809420)]
		public virtual extern bool Add([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [Optional()][In()] BelviMex.Interop.quameTo.DatabaseAddConstants Options);
		[DispId(1610809421)]
		public virtual extern bool AddBuffer([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [Optional()][In()] BelviMex.Interop.quameTo.DatabaseAddConstants Options);
		[DispId(1610809422)]
		public virtual extern bool Edit([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB);
		[DispId(1610809423)]
		public virtual extern bool Delete([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB);
		[DispId(1610809424)]
		public virtual extern bool DeleteBuffer([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB);
		[DispId(1610809425)]
		public virtual extern bool Find([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [Optional()][In()] int Options);
		/// <summary>
		/// ListToFill is marshaled as IDispatch, so whatever is passed must be reachable through
		/// COM automation.
		/// </summary>
		[DispId(1610809426)]
		public virtual extern bool FillList([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [In()][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// Takes another SpecLim interface, not the class, so any object implementing SpecLim can
		/// be passed.
		/// </summary>
		[DispId(1610809427)]
		public virtual extern void UpdateRec([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.SpecLim Value);
		[DispId(1610809428)]
		public virtual extern void AddRec([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.SpecLim Value);
		/// <summary>
		/// Navigation results come back as bool from the COM side. Check them before reading fields
		/// after a move.
		/// </summary>
		[DispId(1610809429)]
		public virtual extern bool GotoRec([In()] int Index);
		[DispId(1610809430)]
		public virtual extern bool FirstRec();
		[DispId(1610809431)]
		public virtual extern bool NextRec();
		[DispId(1610809432)]
		public virtual extern bool PrevRec();
		[DispId(1610809433)]
		public virtual extern bool LastRec();
	}
}
