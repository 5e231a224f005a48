/*
 * Binds a managed class to a creatable COM coclass. Construction creates the COM object registered
 * under the Guid below, and every call on the class is forwarded by the runtime to that object.
 * Database and list arguments cross as interface or IDispatch pointers, and record arguments as
 * DispInf pointers.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo
{
	/// <summary>
	/// InternalCall on each member, together with ComImport, leaves the method bodies to the
	/// runtime's COM interop layer.
	/// </summary>
	[ComImport]
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("6B05E86A-E408-4C58-853D-BE302D14B737")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class DispInfClass : _DispInf, DispInf
	{
		/// <summary>
		/// Dispatch IDs go from 1610809370 to 1610809385 in declaration order, as in DeptInfClass
		/// and DescDatClass. A new member inserted mid-list would need its own ID without shifting
		/// the existing ones.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809370)]
		public virtual extern void Clear();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809371)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

		/// <summary>
		/// Add and AddBuffer share the same signature, including the optional DatabaseAddConstants
		/// argument that defaults to the enum's zero value when omitted.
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

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809378)]
		public virtual extern bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

		/// <summary>
		/// The record passed here is a DispInf interface pointer and is marshaled in only.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809379)]
		public virtual extern void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] DispInf Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809380)]
		public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] DispInf Value);

		/// <summary>
		/// The navigation methods from here to LastRec each take at most an int index and report
		/// back a bool.
		/// </summary>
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
