/*
 * Declares the managed face of a COM record object whose own fields are a BSTR Text and an int
 * Wkst, next to the Coac, Ndx, Opt and Buffer fields. All methods are InternalCall with DispIds,
 * so every call crosses to the COM object and nothing runs in managed code. Add, Edit, Delete,
 * Find and FillList receive the Database each time, and the Rec methods navigate records the
 * object holds. Members map to slots by declaration order, so their order must be kept.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// ComImport ties this Guid to the interface; casting a COM reference to this type queries the
	/// object for it.
	/// </summary>
	[TypeLibType(4304)]
	[Guid("55827A6E-E337-4EF0-B3FB-181982F7CDEB")]
	[ComImport]
	public interface _SmplReqActMsg
	{
		/// <summary>
		/// DispIds rise by one from 1610809368 to 1610809383, following the order in which the
		/// methods are declared.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809368)]
		void Clear();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809369)]
		void InitializeFlags([In] SQLFlagConstants Value);

		[DispId(1610809370)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809371)]
		bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809372)]
		bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809373)]
		bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809374)]
		bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

		/// <summary>
		/// Options is an int, not an enum, so no value range is checked before the call crosses to
		/// COM.
		/// </summary>
		[DispId(1610809375)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809376)]
		bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809377)]
		void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqActMsg Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809378)]
		void AddRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqActMsg Value);

		[DispId(1610809379)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool GotoRec([In] int Index);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809380)]
		bool FirstRec();

		[DispId(1610809381)]
		[MethodImpl(MethodImplOptions.InternalCall)]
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
		int Ndx { get; set; }
		int Opt { get; set; }
		/// <summary>
		/// Text goes across as a BSTR in both directions.
		/// </summary>
		string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		int Wkst { get; set; }
	    /// <summary>
	    /// IndexerName makes this read-only indexer a Count property taking a Database; its VARIANT
	    /// result is unpacked into object and must be cast.
	    /// </summary>
	    [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
	    object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
	}
}
