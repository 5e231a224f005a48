namespace BelviMex.Interop.quameTo
{
	using System;
	using System.Runtime.InteropServices;

	/// <summary>
	/// Runtime-callable wrapper for the test-definition record. It has the same method set as
	/// SpecLimClass under its own dispatch IDs.
	/// </summary>
	[ComImport()]
	[Guid("573FA86F-EF97-405A-B204-DEDCCA69DA6A")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	public class TestDatClass : _TestDat, TestDat
	{
		/// <summary>
		/// Dispatch IDs are scoped to the interface. Overlap with numbers in TestDscClass therefore
		/// does not collide, but each value here must match this class's type library.
		/// </summary>
		[DispId(1610809378)]
		public virtual extern void Clear();
		[DispId(1610809379)]
		public virtual extern void InitializeFlags([In()] BelviMex.Interop.quameTo.SQLFlagConstants Value);
		/// <summary>
		/// Options may be omitted. DB must be the engine's Database COM object.
		/// </summary>
		[DispId(1610809380)]
		public virtual extern bool Add([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [Optional()][In()] BelviMex.Interop.quameTo.DatabaseAddConstants Options);
		[DispId(1610809381)]
		public virtual extern bool AddBuffer([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [Optional()][In()] BelviMex.Interop.quameTo.DatabaseAddConstants Options);
		[DispId(1610809382)]
		public virtual extern bool Edit([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB);
		[DispId(1610809383)]
		public virtual extern bool Delete([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB);
		[DispId(1610809384)]
		public virtual extern bool DeleteBuffer([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB);
		[DispId(1610809385)]
		public virtual extern bool Find([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [Optional()][In()] int Options);
		/// <summary>
		/// ListToFill crosses as IDispatch, so it must be COM-visible.
		/// </summary>
		[DispId(1610809386)]
		public virtual extern bool FillList([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.Database DB, [In()][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// Accepts any TestDat implementation, not only this class.
		/// </summary>
		[DispId(1610809387)]
		public virtual extern void UpdateRec([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.TestDat Value);
		[DispId(1610809388)]
		public virtual extern void AddRec([In()][MarshalAs(UnmanagedType.Interface)] BelviMex.Interop.quameTo.TestDat Value);
		/// <summary>
		/// The index base is decided by the COM side. Rely on the bool result rather than assuming
		/// a range.
		/// </summary>
		[DispId(1610809389)]
		public virtual extern bool GotoRec([In()] int Index);
		[DispId(1610809390)]
		public virtual extern bool FirstRec();
		[DispId(1610809391)]
		public virtual extern bool NextRec();
		[DispId(1610809392)]
		public virtual extern bool PrevRec();
		[DispId(1610809393)]
		public virtual extern bool LastRec();
	}
}
