/*
 * Declares the managed face of a COM record object that carries Doc and Wkst fields beside Coac,
 * Ndx, Opt and Buffer. Every method is InternalCall with no managed body, so the runtime forwards
 * each call to the object. Add, Edit, Delete, Find and FillList take the Database as an interface
 * pointer on each call, while the Rec navigation methods take only an index or nothing. Members
 * map to slots in declaration order, so that order is fixed.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// The runtime uses this Guid when it queries a COM object for the interface as a reference is
	/// cast to this type.
	/// </summary>
	[ComImport]
	[TypeLibType(4304)]
	[Guid("7C614326-E803-4836-B026-D7AC70CC3C89")]
	public interface _SmplReqActDoc
	{
		/// <summary>
		/// DispIds rise by one from 1610809368 to 1610809383. Clear has a different id here than on
		/// _SmplReqActCmnt, so ids must not be copied across.
		/// </summary>
		[DispId(1610809368)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void Clear();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809369)]
		void InitializeFlags([In] SQLFlagConstants Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809370)]
		bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809371)]
		bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

		[DispId(1610809372)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809373)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809374)]
		bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809375)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

		[DispId(1610809376)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

		/// <summary>
		/// Value is passed as an interface pointer of the SmplReqActDoc type, not as this
		/// interface.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809377)]
		void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqActDoc Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809378)]
		void AddRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqActDoc Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809379)]
		bool GotoRec([In] int Index);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809380)]
		bool FirstRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809381)]
		bool NextRec();

		[DispId(1610809382)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool PrevRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809383)]
		bool LastRec();

		// Record fields with their SQL flags, and the other members the VB callers use;
		// DispIds where the VB copies give them.
		int Buffer { get; set; }
		/// <summary>
		/// These properties have no DispId but still take slots after LastRec in the order written,
		/// so inserting a field shifts every slot after it.
		/// </summary>
		int Coac { get; set; }
		SQLFlagConstants CoacFlag { get; set; }
		int Doc { get; set; }
		int Ndx { get; set; }
		int Opt { get; set; }
		int Wkst { get; set; }
	    /// <summary>
	    /// Read-only Count property keyed by a Database; the VARIANT result comes back as object
	    /// and needs a cast.
	    /// </summary>
	    [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
	    object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
	}
}
