/*
 * Declares the dual COM interface for PrcdInf objects. It has the same members in the same order
 * as _PrcdDat, but its own Guid and DispId values, and UpdateRec and AddRec are typed to PrcdInf.
 */
namespace quameTo
{
	using System;
	using System.Runtime.InteropServices;
	
	
	[Guid("AF618EC0-889A-43F4-ACC2-09A4EC2B1BBB")]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComImport()]
    public interface _PrcdInf
	{
		#region Methods
		#region Methods - Public
		[DispId(1610809366)]
		void Clear();
		[DispId(1610809367)]
		void InitializeFlags(SQLFlagConstants Value);
		/// <summary>
		/// Options is optional: a C# caller that leaves it out passes
		/// default(DatabaseAddConstants), the zero value. DB is marshaled as an interface pointer
		/// rather than as IDispatch.
		/// </summary>
		[DispId(1610809368)]
		bool Add(
			[MarshalAs(UnmanagedType.Interface)] Database DB,
			[Optional] DatabaseAddConstants Options);
		[DispId(1610809369)]
		bool AddBuffer(
			[MarshalAs(UnmanagedType.Interface)] Database DB,
			[Optional] DatabaseAddConstants Options);
		[DispId(1610809370)]
		bool Edit(
			[MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809371)]
		bool Delete(
			[MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809372)]
		bool DeleteBuffer(
			[MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809373)]
		bool Find(
			[MarshalAs(UnmanagedType.Interface)] Database DB,
			[Optional] int Options);
		/// <summary>
		/// ListToFill crosses as an IDispatch pointer, so a managed object passed here reaches the
		/// native side through a COM-callable wrapper.
		/// </summary>
		[DispId(1610809374)]
		bool FillList(
			[MarshalAs(UnmanagedType.Interface)] Database DB,
			[MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		[DispId(1610809375)]
		void UpdateRec(
			[MarshalAs(UnmanagedType.Interface)] PrcdInf Value);
		[DispId(1610809376)]
		void AddRec(
			[MarshalAs(UnmanagedType.Interface)] PrcdInf Value);
		[DispId(1610809377)]
		bool GotoRec(int Index);
		[DispId(1610809378)]
		bool FirstRec();
		[DispId(1610809379)]
		bool NextRec();
		[DispId(1610809380)]
		bool PrevRec();
		[DispId(1610809381)]
		bool LastRec();
		#endregion
		#endregion

	}
}
