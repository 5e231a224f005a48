/*
 * Declares the dual COM interface for PrcsDat objects. It matches _PrcdDat member for member and
 * in the same order, except that UpdateRec and AddRec name quameTo.PrcsDat in full and the DispIds
 * start at another value.
 */
namespace quameTo
{
	using System;
	using System.Runtime.InteropServices;
	
	
	[Guid("8E92058A-6734-42D5-A0F4-35D89C4E8C3C")]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComImport()]
    public interface _PrcsDat
	{
		#region Methods
		#region Methods - Public
		/// <summary>
		/// The DispIds here rise by one from Clear to LastRec. Keep each paired with its method
		/// when editing, since late-bound IDispatch callers identify members by these values rather
		/// than by vtable position.
		/// </summary>
		[DispId(1610809372)]
		void Clear();
		[DispId(1610809373)]
		void InitializeFlags(SQLFlagConstants Value);
		[DispId(1610809374)]
		bool Add(
			[MarshalAs(UnmanagedType.Interface)] Database DB,
			[Optional] DatabaseAddConstants Options);
		[DispId(1610809375)]
		bool AddBuffer(
			[MarshalAs(UnmanagedType.Interface)] Database DB,
			[Optional] DatabaseAddConstants Options);
		[DispId(1610809376)]
		bool Edit(
			[MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809377)]
		bool Delete(
			[MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809378)]
		bool DeleteBuffer(
			[MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809379)]
		bool Find(
			[MarshalAs(UnmanagedType.Interface)] Database DB,
			[Optional] int Options);
		[DispId(1610809380)]
		bool FillList(
			[MarshalAs(UnmanagedType.Interface)] Database DB,
			[MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// The parameter type is written in full as quameTo.PrcsDat, naming the class in this
		/// namespace.
		/// </summary>
		[DispId(1610809381)]
		void UpdateRec(
			[MarshalAs(UnmanagedType.Interface)] quameTo.PrcsDat Value);
		[DispId(1610809382)]
		void AddRec(
			[MarshalAs(UnmanagedType.Interface)] quameTo.PrcsDat Value);
		[DispId(1610809383)]
		bool GotoRec(int Index);
		[DispId(1610809384)]
		bool FirstRec();
		[DispId(1610809385)]
		bool NextRec();
		[DispId(1610809386)]
		bool PrevRec();
		/// <summary>
		/// LastRec ends both the vtable order and the DispId run, so a member the type library adds
		/// after it would have to be declared below this one.
		/// </summary>
		[DispId(1610809387)]
		bool LastRec();
		#endregion
		#endregion
	}
}
