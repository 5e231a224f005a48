/*
 * Declares a creatable COM class, identified by the CLSID in its Guid attribute, which managed
 * code creates with new and then uses through the _NetInf and NetInf interfaces. Every member is
 * an extern InternalCall stub, so the runtime forwards each call to the COM object and no managed
 * body runs. Members that work against storage take a Database interface, while UpdateRec, AddRec
 * and the Rec navigation calls do not. Creating an instance needs the COM server registered;
 * otherwise construction throws a COMException.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// ClassInterfaceType.None generates no extra class interface, so clients reach members only
	/// through the listed interfaces; FCanCreate marks the class as creatable.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None), Guid("884922D3-4F9C-40F7-BD2F-FE3902FD676F"), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport]
	public class NetInfClass : _NetInf, NetInf
	{
		/// <summary>
		/// DispIds run consecutively from 1610809368 for Clear to 1610809383 for LastRec, one for
		/// each of the 16 members; late-bound IDispatch callers address members by these numbers,
		/// so they must match the type library.
		/// </summary>
		[DispId(1610809368), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Clear();

		[DispId(1610809369), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

		/// <summary>
		/// Options is marked [Optional] with no default value, so a C# caller that omits it passes
		/// default(DatabaseAddConstants), the zero enum value.
		/// </summary>
		[DispId(1610809370), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

		[DispId(1610809371), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

		[DispId(1610809372), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809373), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809374), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

		[DispId(1610809375), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);

		/// <summary>
		/// ListToFill is marshaled as an IDispatch pointer, so whatever object is passed must be
		/// exposable to COM through IDispatch.
		/// </summary>
		[DispId(1610809376), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

		[DispId(1610809377), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] NetInf Value);

		[DispId(1610809378), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] NetInf Value);

		[DispId(1610809379), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool GotoRec([In] int Index);

		[DispId(1610809380), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FirstRec();

		[DispId(1610809381), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool NextRec();

		[DispId(1610809382), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool PrevRec();

		[DispId(1610809383), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool LastRec();
	}
}
