/*
 * Wraps a creatable COM class, selected by its Guid, with the same record members as LngTypClass:
 * clearing, flag setup, adding, editing, deleting, finding, list filling and record navigation.
 * Each call is forwarded to the COM object, because no method has a managed body. The members
 * differ from the sibling classes only in their DispId values and in the LngDat type taken by
 * UpdateRec and AddRec.
 */
using System;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("69F6DECC-252B-44D9-A4AB-0B6243701391")]
	[ComImport]
	public class LngDatClass : LngDat, _LngDat
	{
		/// <summary>
		/// The DispId tells IDispatch callers which member to invoke, and the values here run
		/// consecutively through the class.
		/// </summary>
		[DispId(1610809370)]
		public extern virtual void Clear();
		[DispId(1610809371)]
		public extern virtual void InitializeFlags([In] SQLFlagConstants Value);
		[DispId(1610809372)]
		public extern virtual bool Add(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB, 
			[In, Optional] DatabaseAddConstants Options);
		[DispId(1610809373)]
		public extern virtual bool AddBuffer(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB, 
			[In, Optional] DatabaseAddConstants Options);
		[DispId(1610809374)]
		public extern virtual bool Edit(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809375)]
		public extern virtual bool Delete(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809376)]
		public extern virtual bool DeleteBuffer(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB);
		/// <summary>
		/// Find's Options is a plain int rather than an enum, so omitting it in C# passes 0.
		/// </summary>
		[DispId(1610809377)]
		public extern virtual bool Find(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB, 
			[In, Optional] int Options);
		[DispId(1610809378)]
		public extern virtual bool FillList(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB, 
			[In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// UpdateRec and AddRec take a LngDat interface pointer, so another LngDatClass instance
		/// can be supplied.
		/// </summary>
		[DispId(1610809379)]
		public extern virtual void UpdateRec(
			[In, MarshalAs(UnmanagedType.Interface)] LngDat Value);
		[DispId(1610809380)]
		public extern virtual void AddRec(
			[In, MarshalAs(UnmanagedType.Interface)] LngDat Value);
		[DispId(1610809381)]
		public extern virtual bool GotoRec(
			[In] int Index);
		[DispId(1610809382)]
		public extern virtual bool FirstRec();
		[DispId(1610809383)]
		public extern virtual bool NextRec();
		[DispId(1610809384)]
		public extern virtual bool PrevRec();
		[DispId(1610809385)]
		public extern virtual bool LastRec();
	}
}
