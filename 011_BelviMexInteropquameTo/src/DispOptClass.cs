/*
 * Exposes a COM record class to managed code: creating it with new activates the COM object named
 * by the GUID, and each extern member forwards to that object instead of running a managed body.
 * Its methods fall into two groups: database operations that take a Database interface and return
 * a bool, and navigation calls that move among records and also return a bool. Record values are
 * passed as DispOpt interface pointers.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security.Permissions;

namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// TypeLibType value 2 is the FCanCreate flag. ClassInterfaceType.None means no class interface
	/// is generated, so callers reach the object only through _DispOpt and DispOpt.
	/// </summary>
	[ComImport]
	[Guid("68E333D9-7E01-42C2-82A2-DC560F90F076")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType((short)2)]
	public class DispOptClass : _DispOpt, DispOpt
	{
		[DispId(1610809368)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Clear();

		[DispId(1610809369)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

		/// <summary>
		/// Options is marked Optional with no default value, so a C# caller may omit it and the
		/// compiler then passes the zero value of DatabaseAddConstants.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809370)]
		public virtual extern bool Add([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] DatabaseAddConstants Options);

		[DispId(1610809371)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809372)]
		public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[DispId(1610809373)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809374)]
		public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[DispId(1610809375)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Find([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] int Options);

		/// <summary>
		/// ListToFill is marshaled as an IDispatch pointer, so any object handed in must be
		/// reachable through late binding.
		/// </summary>
		[DispId(1610809376)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface)][In] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);

		[DispId(1610809377)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] DispOpt Value);

		[DispId(1610809378)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface)][In] DispOpt Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809379)]
		public virtual extern bool GotoRec([In] int Index);

		[DispId(1610809380)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FirstRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809381)]
		public virtual extern bool NextRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809382)]
		public virtual extern bool PrevRec();

		[DispId(1610809383)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool LastRec();
	}
}
