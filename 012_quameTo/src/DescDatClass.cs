/*
 * Declares a creatable COM coclass whose extern methods the runtime routes to the COM object named
 * by the Guid below. Methods that take a Database pass it as an interface pointer. Methods that
 * take a record pass another DescDat, and the cursor-style methods take only an index or nothing.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo
{
	/// <summary>
	/// ClassInterfaceType.None means no class interface is generated, so callers reach the object
	/// only through _DescDat and DescDat.
	/// </summary>
	[ComImport]
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("25B768FB-AEBB-4291-98ED-2678E4A4E6FA")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class DescDatClass : _DescDat, DescDat
	{
		/// <summary>
		/// The IDs start at 1610809370 and step by one in declaration order, the same numbers
		/// DeptInfClass uses for its same-named methods. Keep each ID matched to its method, since
		/// dispatch callers use the number, not the name.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809370)]
		public virtual extern void Clear();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809371)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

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

		/// <summary>
		/// The Options parameter here is a plain int, not an enum like the one on Add, and an
		/// omitted argument is sent as zero.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809377)]
		public virtual extern bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809378)]
		public virtual extern bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809379)]
		public virtual extern void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] DescDat Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809380)]
		public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] DescDat Value);

		/// <summary>
		/// Index is passed by value as an int, and the bool result is whatever the COM object
		/// returns.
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
