/*
 * Declares the managed face of a COM record object whose own fields are a BSTR Name and an int
 * Typ, besides the Coac, Ndx, Opt and Buffer shared with its siblings. Each method is
 * InternalCall, so the runtime hands the call to the COM object with no managed code in between.
 * Database-bound operations receive the Database on every call, and the Rec methods move within
 * records the object holds. Slots follow declaration order, so members stay where they are.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// The interface identity queried on the COM object when a reference is cast to this type; a
	/// different Guid would make that cast fail.
	/// </summary>
	[TypeLibType(4304)]
	[ComImport]
	[Guid("69E0E876-D82A-46D5-B76D-B0287197C1F0")]
	public interface _SmplReqActEvnt
	{
		/// <summary>
		/// DispIds run consecutively from 1610809368 to 1610809383 in declaration order, one per
		/// method.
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

		[DispId(1610809374)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

		/// <summary>
		/// Options is a plain int here, unlike the enum Add takes, so any value passes through
		/// unchecked.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809375)]
		bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

		[DispId(1610809376)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809377)]
		void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqActEvnt Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809378)]
		void AddRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqActEvnt Value);

		[DispId(1610809379)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool GotoRec([In] int Index);

		[DispId(1610809380)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool FirstRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809381)]
		bool NextRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809382)]
		bool PrevRec();

		[DispId(1610809383)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool LastRec();

		// Record fields with their SQL flags, and the other members the VB callers use;
		// DispIds where the VB copies give them.
		int Buffer { get; set; }
		int Coac { get; set; }
		SQLFlagConstants CoacFlag { get; set; }
		/// <summary>
		/// Name is marshaled as a BSTR both ways, so the COM object gets and returns a
		/// length-prefixed string.
		/// </summary>
		string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		int Ndx { get; set; }
		int Opt { get; set; }
		int Typ { get; set; }
	    /// <summary>
	    /// Exposed as a read-only Count property taking a Database; the VARIANT it returns is
	    /// unpacked into object.
	    /// </summary>
	    [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
	    object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
	}
}
