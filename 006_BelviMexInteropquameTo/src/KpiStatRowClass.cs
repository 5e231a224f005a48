/*
 * Lets managed code create a COM class and call its record operations as ordinary methods, with
 * each body supplied by the COM component rather than by managed code. Creating an instance starts
 * the component registered under the class Guid, and every extern method forwards to that object
 * through the implemented interfaces. Database arguments cross as interface pointers. A failing
 * HRESULT surfaces as a managed exception rather than as the bool result.
 */
using System;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// FCanCreate marks the class as creatable, and ComImport makes new KpiStatRowClass() build the
	/// COM object registered under this Guid instead of a managed instance.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("C6C1A310-BAE7-40D6-9EE2-4196BD375CED")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public class KpiStatRowClass : KpiStatRow, _KpiStatRow
	{
		[DispId(1610809356)]
		public extern virtual void Clear();
		[DispId(1610809357)]
		public extern virtual void InitializeFlags([In] SQLFlagConstants Value);
		/// <summary>
		/// Options carries [Optional] with no default, so a C# caller that omits it passes the
		/// enum's zero value.
		/// </summary>
		[DispId(1610809358)]
		public extern virtual bool Add(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB, 
			[In, Optional] DatabaseAddConstants Options);
		[DispId(1610809359)]
		public extern virtual bool AddBuffer(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB, 
			[In, Optional] DatabaseAddConstants Options);
		[DispId(1610809360)]
		public extern virtual bool Edit(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809361)]
		public extern virtual bool Delete(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809362)]
		public extern virtual bool DeleteBuffer(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809363)]
		public extern virtual bool Find(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB, 
			[In, Optional] int Options);
		/// <summary>
		/// ListToFill is marshaled as an IDispatch pointer, so any object passed here must be
		/// reachable by COM late binding.
		/// </summary>
		[DispId(1610809364)]
		public extern virtual bool FillList(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB, 
			[In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// UpdateRec and AddRec take a record through its KpiStatRow interface, so another
		/// KpiStatRowClass instance can be passed directly.
		/// </summary>
		[DispId(1610809365)]
		public extern virtual void UpdateRec(
			[In, MarshalAs(UnmanagedType.Interface)] KpiStatRow Value);
		[DispId(1610809366)]
		public extern virtual void AddRec(
			[In, MarshalAs(UnmanagedType.Interface)] KpiStatRow Value);
		/// <summary>
		/// GotoRec, FirstRec, NextRec, PrevRec and LastRec each report their outcome as a bool
		/// returned by the component.
		/// </summary>
		[DispId(1610809367)]
		public extern virtual bool GotoRec(
			[In] int Index);
		[DispId(1610809368)]
		public extern virtual bool FirstRec();
		[DispId(1610809369)]
		public extern virtual bool NextRec();
		[DispId(1610809370)]
		public extern virtual bool PrevRec();
		[DispId(1610809371)]
		public extern virtual bool LastRec();
	}
}
