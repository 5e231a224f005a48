/*
 * Declares the dual COM interface through which managed code calls a PrcdDat object that lives
 * outside the runtime. Clear and InitializeFlags take no Database; the calls from Add to FillList
 * each take a Database and return a bool; UpdateRec and AddRec take another PrcdDat; and the calls
 * from GotoRec to LastRec take an index or nothing and return a bool.
 */
namespace quameTo
{
	using System;
	using System.Runtime.InteropServices;
	
	
	/// <summary>
	/// With ComImport, casting a COM object to this interface queries it for this Guid, so a value
	/// that does not match the type library makes the cast throw InvalidCastException.
	/// </summary>
	[Guid("F0664535-D4AD-410B-A672-477AD90C124D")]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComImport()]
    public interface _PrcdDat
	{
		#region Methods
		#region Methods - Public
		/// <summary>
		/// Declaration order fixes each member's vtable slot for early-bound calls, so members must
		/// not be inserted, removed or reordered.
		/// </summary>
		[DispId(1610809362)]
		void Clear();
		[DispId(1610809363)]
		void InitializeFlags(SQLFlagConstants Value);
		[DispId(1610809364)]
		bool Add(
			[MarshalAs(UnmanagedType.Interface)] Database DB,
			[Optional] DatabaseAddConstants Options);
		[DispId(1610809365)]
		bool AddBuffer(
			[MarshalAs(UnmanagedType.Interface)] Database DB,
			[Optional] DatabaseAddConstants Options);
		[DispId(1610809366)]
		bool Edit(
			[MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809367)]
		bool Delete(
			[MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809368)]
		bool DeleteBuffer(
			[MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809369)]
		bool Find(
			[MarshalAs(UnmanagedType.Interface)] Database DB,
			[Optional] int Options);
		[DispId(1610809370)]
		bool FillList(
			[MarshalAs(UnmanagedType.Interface)] Database DB,
			[MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		[DispId(1610809371)]
		void UpdateRec(
			[MarshalAs(UnmanagedType.Interface)] PrcdDat Value);
		[DispId(1610809372)]
		void AddRec(
			[MarshalAs(UnmanagedType.Interface)] PrcdDat Value);
		[DispId(1610809373)]
		bool GotoRec(int Index);
		[DispId(1610809374)]
		bool FirstRec();
		[DispId(1610809375)]
		bool NextRec();
		[DispId(1610809376)]
		bool PrevRec();
		[DispId(1610809377)]
		bool LastRec();
		#endregion
		#endregion

	}
}
