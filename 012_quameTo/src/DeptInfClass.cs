/*
 * Wraps a COM coclass so managed code can create it and call its methods. Constructing the class
 * asks COM for the object registered under the Guid below. Each extern method has no managed body,
 * so the runtime forwards the call to that object. Database arguments travel as COM interface
 * pointers, and results come back from the COM side.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo
{
	/// <summary>
	/// ComImport with FCanCreate lets `new DeptInfClass()` create the COM instance, and that
	/// construction throws at run time if nothing is registered under this Guid.
	/// </summary>
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[Guid("396FC9A5-37E7-4D0D-AC32-4F2BEC99273C")]
	[ClassInterface(ClassInterfaceType.None)]
	public class DeptInfClass : _DeptInf, DeptInf
	{
		/// <summary>
		/// Dispatch IDs rise by one per method, from 1610809370 at Clear to 1610809385 at LastRec.
		/// Late-bound callers find members by these numbers, so renumbering or reordering them
		/// apart from the COM object's type information breaks those calls.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809370)]
		public virtual extern void Clear();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809371)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

		/// <summary>
		/// Options carries the Optional attribute, so a C# caller may leave it out and the enum's
		/// default value is sent instead.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809372)]
		public virtual extern bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809373)]
		public virtual extern bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809374)]
		public virtual extern bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809375)]
		public virtual extern bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809376)]
		public virtual extern bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809377)]
		public virtual extern bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

		/// <summary>
		/// ListToFill is marshaled as an IDispatch pointer, so any object passed here must be
		/// reachable by COM through IDispatch.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809378)]
		public virtual extern bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809379)]
		public virtual extern void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] DeptInf Value);

		/// <summary>
		/// AddRec and UpdateRec take another object of the DeptInf interface rather than a
		/// Database, and pass it as an interface pointer.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809380)]
		public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] DeptInf Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809381)]
		public virtual extern bool GotoRec([In] int Index);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809382)]
		public virtual extern bool FirstRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809383)]
		public virtual extern bool NextRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809384)]
		public virtual extern bool PrevRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809385)]
		public virtual extern bool LastRec();
	}
}
