/*
 * Wraps a creatable COM class, selected by its Guid, whose members lack the Add, AddBuffer, Edit,
 * Delete and DeleteBuffer calls of the sibling classes, leaving Clear, InitializeFlags, Find,
 * FillList and record navigation. No method has a managed body, so the runtime forwards each call
 * to the COM object.
 */
using System;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
	[Guid("4D72D9FD-46B1-4269-998E-8CA23C6F91CC")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public class KpiStatViewClass : KpiStatView, _KpiStatView
	{
		/// <summary>
		/// DispIds are scoped to each interface, so 1610809368 naming Clear here does not clash
		/// with the same number naming a different member in another class.
		/// </summary>
		[DispId(1610809368)]
		public extern virtual void Clear();
		[DispId(1610809369)]
		public extern virtual void InitializeFlags([In] SQLFlagConstants Value);
		[DispId(1610809370)]
		public extern virtual bool Find(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB, 
			[In, Optional] int Options);
		[DispId(1610809371)]
		public extern virtual bool FillList(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB, 
			[In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		[DispId(1610809372)]
		public extern virtual void UpdateRec(
			[In, MarshalAs(UnmanagedType.Interface)] KpiStatView Value);
		/// <summary>
		/// AddRec and UpdateRec take the KpiStatView interface, not the class, so any
		/// implementation of it can be passed.
		/// </summary>
		[DispId(1610809373)]
		public extern virtual void AddRec(
			[In, MarshalAs(UnmanagedType.Interface)] KpiStatView Value);
		[DispId(1610809374)]
		public extern virtual bool GotoRec(
			[In] int Index);
		[DispId(1610809375)]
		public extern virtual bool FirstRec();
		[DispId(1610809376)]
		public extern virtual bool NextRec();
		[DispId(1610809377)]
		public extern virtual bool PrevRec();
		[DispId(1610809378)]
		public extern virtual bool LastRec();
	}
}
