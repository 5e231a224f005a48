/*
 * Wraps the COM class with the CLSID below so that managed code can create it with new and call it
 * through the _PartLot and PartLot interfaces. All members are extern InternalCall declarations,
 * so calls leave managed code and run in the COM object. Database-bound operations pass the
 * database as an interface pointer, the record methods exchange PartLot values, and GotoRec takes
 * an int index.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// The class can be created by clients, as FCanCreate states, and exposes no generated class
	/// interface, only the interfaces it lists.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None), Guid("F99AB0EF-09A8-4CB8-9D17-E7A74DDA23A2"), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport]
	public class PartLotClass : _PartLot, PartLot
	{
		/// <summary>
		/// DispIds here begin higher, at 1610809386 for Clear, and run consecutively to 1610809401
		/// for LastRec, covering 16 members; late-bound callers resolve methods by these numbers.
		/// </summary>
		[DispId(1610809386), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Clear();

		[DispId(1610809387), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

		/// <summary>
		/// Omitting Options from C# passes default(DatabaseAddConstants), the zero value, because
		/// [Optional] is given without a default value.
		/// </summary>
		[DispId(1610809388), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

		[DispId(1610809389), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

		[DispId(1610809390), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809391), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809392), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809393), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);

		[DispId(1610809394), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

		[DispId(1610809395), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] PartLot Value);

		[DispId(1610809396), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] PartLot Value);

		/// <summary>
		/// GotoRec receives its index by value, and its boolean result is whatever the COM method
		/// returns.
		/// </summary>
		[DispId(1610809397), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool GotoRec([In] int Index);

		[DispId(1610809398), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FirstRec();

		[DispId(1610809399), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool NextRec();

		[DispId(1610809400), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool PrevRec();

		[DispId(1610809401), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool LastRec();
	}
}
