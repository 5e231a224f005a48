/*
 * Makes a creatable COM record class callable from managed code. Each method is extern with no
 * body here, so every call goes to the COM object, which keeps whatever state the class has.
 * Unlike PrcsStateDefClass, it declares no Add, Edit or Delete calls and no data properties.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;
namespace quameTo
{
	/// <summary>
	/// The Guid is the CLSID that new passes to COM to create the object, so changing it binds this
	/// class to a different COM class.
	/// </summary>
	[TypeLibType((short)2)]
	[ClassInterface((short)0)]
	[Guid("B7DB9242-1F99-43D0-BC30-565E2AF85BA0")]
	[ComImport]
	public class PrcsStateCorpClass : _PrcsStateCorp, PrcsStateCorp
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809384)]
		public virtual extern void Clear();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809385)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809386)]
		public virtual extern bool Find([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] int Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809387)]
		public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface)][In] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809388)]
		public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] PrcsStateCorp Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809389)]
		public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface)][In] PrcsStateCorp Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809390)]
		public virtual extern bool GotoRec([In] int Index);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809391)]
		public virtual extern bool FirstRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809392)]
		public virtual extern bool NextRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809393)]
		public virtual extern bool PrevRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809394)]
		public virtual extern bool LastRec();
	}
}
