/*
 * Gives managed code a creatable wrapper for the COM class named by the CLSID below, reached
 * through the _PartGrp and PartGrp interfaces. Each method is an extern stub marked InternalCall,
 * so the runtime forwards the call to COM and no managed logic runs. The storage operations share
 * one shape, a Database interface plus an optional flags argument for Add and AddBuffer, and
 * UpdateRec and AddRec accept another PartGrp.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// ComImport with this Guid makes new PartGrpClass() create the COM object by CLSID;
	/// ClassInterfaceType.None leaves only the implemented interfaces visible.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None), Guid("FFD46F85-24B9-4282-9B76-42632DE27099"), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport]
	public class PartGrpClass : _PartGrp, PartGrp
	{
		/// <summary>
		/// DispIds run from 1610809368 for Clear to 1610809383 for LastRec, the same numbers used
		/// by NetInfClass; they are per interface, so the overlap does not clash.
		/// </summary>
		[DispId(1610809368), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Clear();

		[DispId(1610809369), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

		[DispId(1610809370), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

		[DispId(1610809371), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

		[DispId(1610809372), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809373), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809374), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

		/// <summary>
		/// Options is an int marked [Optional] with no default, so a C# caller that omits it sends
		/// 0.
		/// </summary>
		[DispId(1610809375), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);

		/// <summary>
		/// ListToFill goes across as an IDispatch pointer, so the list object must support COM late
		/// binding.
		/// </summary>
		[DispId(1610809376), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

		[DispId(1610809377), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] PartGrp Value);

		[DispId(1610809378), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] PartGrp Value);

		[DispId(1610809379), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool GotoRec([In] int Index);

		[DispId(1610809380), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FirstRec();

		[DispId(1610809381), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool NextRec();

		[DispId(1610809382), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool PrevRec();

		[DispId(1610809383), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool LastRec();
	}
}
