/*
 * Lets managed code create and drive the COM class registered under this Guid. It exposes the same
 * record members as LngDatClass, with LngTyp in place of LngDat for UpdateRec and AddRec. No
 * method has a managed body, so each call goes to the COM object, and a failing HRESULT surfaces
 * as a managed exception.
 */
using System;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// ClassInterfaceType.None keeps the runtime from generating a class interface, so COM sees
	/// only LngTyp and _LngTyp.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("B52B7307-B135-4F88-B2FB-21627718FF74")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public class LngTypClass : LngTyp, _LngTyp
	{
		[DispId(1610809366)]
		public extern virtual void Clear();
		[DispId(1610809367)]
		public extern virtual void InitializeFlags([In] SQLFlagConstants Value);
		/// <summary>
		/// Add and AddBuffer share a signature, and the bool result is the only outcome visible
		/// here apart from a thrown exception.
		/// </summary>
		[DispId(1610809368)]
		public extern virtual bool Add(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB, 
			[In, Optional] DatabaseAddConstants Options);
		[DispId(1610809369)]
		public extern virtual bool AddBuffer(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB, 
			[In, Optional] DatabaseAddConstants Options);
		[DispId(1610809370)]
		public extern virtual bool Edit(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809371)]
		public extern virtual bool Delete(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809372)]
		public extern virtual bool DeleteBuffer(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809373)]
		public extern virtual bool Find(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB, 
			[In, Optional] int Options);
		[DispId(1610809374)]
		public extern virtual bool FillList(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB, 
			[In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// UpdateRec and AddRec accept any LngTyp implementation, marshaled as an interface
		/// pointer.
		/// </summary>
		[DispId(1610809375)]
		public extern virtual void UpdateRec(
			[In, MarshalAs(UnmanagedType.Interface)] LngTyp Value);
		[DispId(1610809376)]
		public extern virtual void AddRec(
			[In, MarshalAs(UnmanagedType.Interface)] LngTyp Value);
		[DispId(1610809377)]
		public extern virtual bool GotoRec(
			[In] int Index);
		[DispId(1610809378)]
		public extern virtual bool FirstRec();
		[DispId(1610809379)]
		public extern virtual bool NextRec();
		[DispId(1610809380)]
		public extern virtual bool PrevRec();
		[DispId(1610809381)]
		public extern virtual bool LastRec();
	}
}
