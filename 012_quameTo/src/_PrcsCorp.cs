/*
 * Declares the dual COM interface for PrcsCorp objects. Unlike the interfaces beside it, it has no
 * Add, AddBuffer, Edit, Delete or DeleteBuffer, so only Find and FillList take a Database.
 */
namespace quameTo
{
	using System;
	using System.Runtime.InteropServices;
	
	
	[Guid("9DD43356-5FD2-4270-BE20-63E51DC25E1C")]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComImport()]
    public interface _PrcsCorp
	{
		#region Methods
		#region Methods - Public
		[DispId(1610809382)]
		void Clear();
		[DispId(1610809383)]
		void InitializeFlags(SQLFlagConstants Value);
		/// <summary>
		/// Options is a plain int, not a DatabaseAddConstants value; a C# caller that leaves it out
		/// passes 0.
		/// </summary>
		[DispId(1610809384)]
		bool Find(
			[MarshalAs(UnmanagedType.Interface)] Database DB,
			[Optional] int Options);
		[DispId(1610809385)]
		bool FillList(
			[MarshalAs(UnmanagedType.Interface)] Database DB,
			[MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		[DispId(1610809386)]
		void UpdateRec(
			[MarshalAs(UnmanagedType.Interface)] PrcsCorp Value);
		[DispId(1610809387)]
		void AddRec(
			[MarshalAs(UnmanagedType.Interface)] PrcsCorp Value);
		[DispId(1610809388)]
		bool GotoRec(int Index);
		[DispId(1610809389)]
		bool FirstRec();
		[DispId(1610809390)]
		bool NextRec();
		[DispId(1610809391)]
		bool PrevRec();
		[DispId(1610809392)]
		bool LastRec();
		#endregion
		#endregion
	}
}
