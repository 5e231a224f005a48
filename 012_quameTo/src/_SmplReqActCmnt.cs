/*
 * Declares the managed face of a COM record object whose work is done on the COM side. Every
 * method is InternalCall with a DispId and no managed body, so the runtime forwards each call to
 * the object. Operations that add, edit, delete, find or fill take the Database they act on as an
 * interface pointer on each call rather than holding one. A ComImport interface maps its members
 * to slots in declaration order, so members must not be reordered or inserted.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace BelviMex.Interop.quameTo
{
	[TypeLibType(4304)]
	[Guid("41ED3810-31C1-4232-85A5-3E6C54DDA20B")]
	[ComImport]
	public interface _SmplReqActCmnt
	{
		/// <summary>
		/// DispIds here rise by one per method, from 1610809364 to 1610809379. The same method
		/// names use different ids on the other record interfaces, so ids cannot be copied between
		/// them.
		/// </summary>
		[DispId(1610809364)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void Clear();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809365)]
		void InitializeFlags([In] SQLFlagConstants Value);

		/// <summary>
		/// Options is marked Optional, so callers may leave it out; the Database is passed as an
		/// interface pointer.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809366)]
		bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

		[DispId(1610809367)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809368)]
		bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809369)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809370)]
		bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809371)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

		/// <summary>
		/// ListToFill is marshaled as IDispatch, so any automation object is accepted and its type
		/// is not checked at compile time.
		/// </summary>
		[DispId(1610809372)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809373)]
		void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqActCmnt Value);

		[DispId(1610809374)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void AddRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqActCmnt Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809375)]
		bool GotoRec([In] int Index);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809376)]
		bool FirstRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809377)]
		bool NextRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809378)]
		bool PrevRec();

		[DispId(1610809379)]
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
	    /// IndexerName publishes this read-only indexer as a Count property that takes a Database.
	    /// Its value arrives as a VARIANT unpacked into object, so callers must cast it.
	    /// </summary>
	    [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
	    object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
	}
}
