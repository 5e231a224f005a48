/*
 * Maps a COM record class onto managed code: constructing it activates the COM object named by the
 * GUID, and every extern member below runs in that object. Its DispIds run from 1610809364 to
 * 1610809379, the same numbers DselAreaClass uses. They do not clash, because DispIds are looked
 * up through each object's own dispatch interface.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security.Permissions;

namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// TypeLibType 2 marks the class as creatable. With ClassInterfaceType.None, members are
	/// reached through DselCo or _DselCo.
	/// </summary>
	[ComImport]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType((short)2)]
	[Guid("5613B1DD-7CF0-4B77-9895-4C2E07449BE8")]
	public class DselCoClass : _DselCo, DselCo
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809364)]
		public virtual extern void Clear();

		[DispId(1610809365)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

		/// <summary>
		/// Options is Optional without a default value, so a C# call that omits it sends the zero
		/// value of DatabaseAddConstants.
		/// </summary>
		[DispId(1610809366)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Add([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809367)]
		public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809368)]
		public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[DispId(1610809369)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[DispId(1610809370)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[DispId(1610809371)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Find([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] int Options);

		/// <summary>
		/// ListToFill goes across as an IDispatch pointer, while DB goes as a Database interface
		/// pointer.
		/// </summary>
		[DispId(1610809372)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface)][In] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);

		/// <summary>
		/// UpdateRec and AddRec take a DselCo interface pointer as the record value and return
		/// nothing.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809373)]
		public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] DselCo Value);

		[DispId(1610809374)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface)][In] DselCo Value);

		[DispId(1610809375)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool GotoRec([In] int Index);

		[DispId(1610809376)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FirstRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809377)]
		public virtual extern bool NextRec();

		[DispId(1610809378)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool PrevRec();

		[DispId(1610809379)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool LastRec();
	}
}
