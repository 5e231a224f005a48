/*
 * Exposes the COM class with the CLSID below to managed code so that new creates the native
 * object, which is then used through the _PartLotUse and PartLotUse interfaces. Each member is an
 * extern InternalCall stub, so the runtime routes every call to COM. Database operations take the
 * database as an interface pointer, and UpdateRec and AddRec take another PartLotUse.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// Creation needs the COM server registered for this CLSID; otherwise the constructor throws a
	/// COMException.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None), Guid("779244E4-5FCF-4E6B-9644-C6B332E04DEE"), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport]
	public class PartLotUseClass : _PartLotUse, PartLotUse
	{
		/// <summary>
		/// DispIds run consecutively from 1610809370 for Clear to 1610809385 for LastRec;
		/// late-bound IDispatch callers use these numbers, so they must match the type library.
		/// </summary>
		[DispId(1610809370), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Clear();

		[DispId(1610809371), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

		[DispId(1610809372), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

		/// <summary>
		/// As with Add, Options is [Optional] with no default, so a C# caller that leaves it out
		/// passes the zero value of DatabaseAddConstants.
		/// </summary>
		[DispId(1610809373), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

		[DispId(1610809374), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809375), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809376), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809377), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);

		[DispId(1610809378), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

		/// <summary>
		/// Value is marshaled as a COM interface pointer, so any PartLotUse implementation can be
		/// passed here.
		/// </summary>
		[DispId(1610809379), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] PartLotUse Value);

		[DispId(1610809380), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] PartLotUse Value);

		[DispId(1610809381), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool GotoRec([In] int Index);

		[DispId(1610809382), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FirstRec();

		[DispId(1610809383), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool NextRec();

		[DispId(1610809384), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool PrevRec();

		[DispId(1610809385), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool LastRec();
	}
}
