/*
 * Binds the managed PartDatClass to a registered COM class through its CLSID so that new creates
 * the native object, and exposes it through the _PartDat and PartDat interfaces. Every method is
 * an extern InternalCall declaration, so the runtime dispatches each call to the COM object.
 * Database-based operations receive the database as an interface pointer, and the record methods
 * take either a PartDat value or an integer index.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// Without a generated class interface, only _PartDat and PartDat members are visible to COM
	/// clients; FCanCreate allows clients to create instances.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None), Guid("945112FA-85D7-438E-8C80-3CB8F638172F"), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport]
	public class PartDatClass : _PartDat, PartDat
	{
		/// <summary>
		/// This class's DispIds start at 1610809372 and end at 1610809387 for LastRec, 16
		/// consecutive values; late-bound calls depend on them, so they cannot be renumbered
		/// independently of the type library.
		/// </summary>
		[DispId(1610809372), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Clear();

		[DispId(1610809373), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

		[DispId(1610809374), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

		[DispId(1610809375), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

		[DispId(1610809376), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809377), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809378), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809379), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);

		[DispId(1610809380), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

		/// <summary>
		/// The PartDat argument crosses as a COM interface pointer, so any object implementing
		/// PartDat can be passed, including another PartDatClass instance.
		/// </summary>
		[DispId(1610809381), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] PartDat Value);

		[DispId(1610809382), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] PartDat Value);

		/// <summary>
		/// Index is passed in by value as a 32-bit integer, and the boolean result comes back from
		/// the COM method unchanged.
		/// </summary>
		[DispId(1610809383), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool GotoRec([In] int Index);

		[DispId(1610809384), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FirstRec();

		[DispId(1610809385), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool NextRec();

		[DispId(1610809386), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool PrevRec();

		[DispId(1610809387), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool LastRec();
	}
}
