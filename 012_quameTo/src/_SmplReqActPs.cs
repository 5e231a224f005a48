/*
 * Declares the managed face of a COM record object whose own fields are Part, Prcs and State,
 * together with Coac, Ndx, Opt and Buffer. Each method is InternalCall with a DispId, so the
 * runtime forwards the call to the object and no managed body exists. Data operations take the
 * Database as an interface pointer on each call, while GotoRec and the other Rec methods move
 * through records the object already holds. Slots follow declaration order, so members cannot be
 * reordered.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// The interface identity the runtime queries on a COM object when a reference is cast to this
	/// type.
	/// </summary>
	[Guid("48691F62-34BA-432B-BD15-B9A05067F0B3")]
	[TypeLibType(4304)]
	[ComImport]
	public interface _SmplReqActPs
	{
		/// <summary>
		/// DispIds start two higher than on the other record interfaces, running from 1610809370 to
		/// 1610809385, so ids from those interfaces would call the wrong member here.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809370)]
		void Clear();

		[DispId(1610809371)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void InitializeFlags([In] SQLFlagConstants Value);

		[DispId(1610809372)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

		[DispId(1610809373)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809374)]
		bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809375)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809376)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809377)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

		/// <summary>
		/// ListToFill is marshaled as IDispatch, so any automation object fits and is checked only
		/// at run time.
		/// </summary>
		[DispId(1610809378)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

		[DispId(1610809379)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqActPs Value);

		[DispId(1610809380)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void AddRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqActPs Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809381)]
		bool GotoRec([In] int Index);

		[DispId(1610809382)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool FirstRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809383)]
		bool NextRec();

		[DispId(1610809384)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool PrevRec();

		[DispId(1610809385)]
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
		/// Part, Prcs and State have no DispId but still occupy slots in the order written after
		/// Buffer, Coac, CoacFlag, Ndx and Opt.
		/// </summary>
		int Part { get; set; }
		int Prcs { get; set; }
		int State { get; set; }
	    /// <summary>
	    /// Read-only Count property taking a Database; the VARIANT result arrives as object and
	    /// needs a cast.
	    /// </summary>
	    [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
	    object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
	}
}
