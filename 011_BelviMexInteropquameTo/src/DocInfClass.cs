/*
 * Wraps a COM record class with an Id and a Name column, each paired with a SQLFlagConstants
 * property. It uses the same pattern of database operations and record navigation as the other
 * record classes. An instance activates the COM object for the GUID below, and every member is
 * extern and forwards to that object. Record values for UpdateRec and AddRec are exchanged as
 * DocInf interface pointers.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security.Permissions;

namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// With ClassInterfaceType.None no class interface is generated, so callers reach the members
	/// through DocInf or _DocInf.
	/// </summary>
	[ComImport]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType((short)2)]
	[Guid("A53C5E6F-0F84-4D11-9E10-B34A2A39A8A4")]
	public class DocInfClass : _DocInf, DocInf
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809370)]
		public virtual extern void Clear();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809371)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

		/// <summary>
		/// Options may be omitted from C#, in which case the compiler passes the zero value of
		/// DatabaseAddConstants.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809372)]
		public virtual extern bool Add([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] DatabaseAddConstants Options);

		[DispId(1610809373)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] DatabaseAddConstants Options);

		[DispId(1610809374)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[DispId(1610809375)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[DispId(1610809376)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[DispId(1610809377)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Find([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] int Options);

		/// <summary>
		/// FillList receives ListToFill as an IDispatch pointer, so the list object must support
		/// late binding.
		/// </summary>
		[DispId(1610809378)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface)][In] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);

		[DispId(1610809379)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] DocInf Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809380)]
		public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface)][In] DocInf Value);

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

		[DispId(1610809385)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool LastRec();

		// The members of the implemented interfaces that this class did not declare.
		[DispId(1745027072)]
		public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
		/// <summary>
		/// The property DispIds are not consecutive: Name and NameFlag use 1745027088 and
		/// 1745027089, while Id and IdFlag use 1745027094 and 1745027095. Each must stay as the
		/// type library assigns it, because IDispatch callers look members up by number.
		/// </summary>
		[DispId(1745027094)]
		public virtual extern int Id { get; set; }
		[DispId(1745027095)]
		public virtual extern SQLFlagConstants IdFlag { get; set; }
		[DispId(1745027088)]
		public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		[DispId(1745027089)]
		public virtual extern SQLFlagConstants NameFlag { get; set; }
	}
}
