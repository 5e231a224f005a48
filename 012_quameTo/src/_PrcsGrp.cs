/*
 * Declares the dual COM interface for PrcsGrp objects. It has the same members in the same order
 * as _PrcdDat and _PrcsDat, typed to PrcsGrp wherever a record object is passed.
 */
namespace quameTo
{
	using System;
	using System.Runtime.InteropServices;
	
	
	[Guid("0E92C8F3-8BA7-4EF4-BCB4-4E59594E6261")]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComImport()]
    public interface _PrcsGrp
	{
		#region Methods
		#region Methods - Public
		[DispId(1610809368)]
		void Clear();
		[DispId(1610809369)]
		void InitializeFlags(SQLFlagConstants Value);
		/// <summary>
		/// Add and AddBuffer have the same signature: both return a bool, and when Options is left
		/// out in C# they receive the zero value of DatabaseAddConstants.
		/// </summary>
		[DispId(1610809370)]
		bool Add(
			[MarshalAs(UnmanagedType.Interface)] Database DB,
			[Optional] DatabaseAddConstants Options);
		[DispId(1610809371)]
		bool AddBuffer(
			[MarshalAs(UnmanagedType.Interface)] Database DB,
			[Optional] DatabaseAddConstants Options);
		[DispId(1610809372)]
		bool Edit(
			[MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809373)]
		bool Delete(
			[MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809374)]
		bool DeleteBuffer(
			[MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809375)]
		bool Find(
			[MarshalAs(UnmanagedType.Interface)] Database DB,
			[Optional] int Options);
		[DispId(1610809376)]
		bool FillList(
			[MarshalAs(UnmanagedType.Interface)] Database DB,
			[MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		[DispId(1610809377)]
		void UpdateRec(
			[MarshalAs(UnmanagedType.Interface)] PrcsGrp Value);
		[DispId(1610809378)]
		void AddRec(
			[MarshalAs(UnmanagedType.Interface)] PrcsGrp Value);
		/// <summary>
		/// GotoRec passes its index by value as a 32-bit integer; which values it accepts is up to
		/// the COM object behind this interface.
		/// </summary>
		[DispId(1610809379)]
		bool GotoRec(int Index);
		[DispId(1610809380)]
		bool FirstRec();
		[DispId(1610809381)]
		bool NextRec();
		[DispId(1610809382)]
		bool PrevRec();
		[DispId(1610809383)]
		bool LastRec();
		#endregion
		#endregion
	}
}
