/*
 * Declares the managed face of a COM record class: new activates the COM object identified by the
 * GUID, and each extern member is dispatched to it. The class declares methods only, covering
 * database operations, flag setup and record navigation, with DispIds starting at 1610809364.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security.Permissions;

namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// The Guid is the COM class identifier used for activation, so changing it would bind to a
	/// different class or to none.
	/// </summary>
	[ComImport]
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("201A8AD3-AE3F-4EBE-9EFB-9802842D70BB")]
	[TypeLibType((short)2)]
	public class DselAreaClass : _DselArea, DselArea
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809364)]
		public virtual extern void Clear();

		[DispId(1610809365)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

		/// <summary>
		/// Add and AddBuffer share one signature. The Optional Options argument may be left out in
		/// C#, which then passes 0 for it.
		/// </summary>
		[DispId(1610809366)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Add([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] DatabaseAddConstants Options);

		[DispId(1610809367)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809368)]
		public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809369)]
		public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809370)]
		public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		/// <summary>
		/// Find's Options is a plain int, not DatabaseAddConstants.
		/// </summary>
		[DispId(1610809371)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Find([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] int Options);

		[DispId(1610809372)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface)][In] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);

		/// <summary>
		/// UpdateRec and AddRec return nothing and take a DselArea interface pointer, marshaled as
		/// that interface rather than as IDispatch.
		/// </summary>
		[DispId(1610809373)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] DselArea Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809374)]
		public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface)][In] DselArea Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809375)]
		public virtual extern bool GotoRec([In] int Index);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809376)]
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
