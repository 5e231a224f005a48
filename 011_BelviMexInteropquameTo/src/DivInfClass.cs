/*
 * Wraps a COM record class whose typed columns are each paired with a SQLFlagConstants property of
 * the same stem, such as Name with NameFlag or Crtm with CrtmFlag. Creating an instance activates
 * the COM object for the GUID below, and every method and property is extern and runs in that
 * object. Database operations take a Database interface and report their outcome as a bool.
 * Navigation calls move among records, and UpdateRec and AddRec take another DivInf interface
 * pointer.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security.Permissions;

namespace BelviMex.Interop.quameTo
{
	[ComImport]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType((short)2)]
	[Guid("1097ACA4-282C-40FC-83C9-19EDA0EE4141")]
	public class DivInfClass : _DivInf, DivInf
	{
		/// <summary>
		/// These DispId values must match the COM type library, because late-bound IDispatch
		/// callers select members by these numbers. They run from 1610809370 to 1610809385, two
		/// higher than the matching methods in DispOptClass.
		/// </summary>
		[DispId(1610809370)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Clear();

		[DispId(1610809371)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809372)]
		public virtual extern bool Add([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809373)]
		public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809374)]
		public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809375)]
		public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[DispId(1610809376)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		/// <summary>
		/// Options here is a plain int rather than an enum. It is Optional with no default, so
		/// leaving it out in C# sends 0.
		/// </summary>
		[DispId(1610809377)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Find([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] int Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809378)]
		public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface)][In] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809379)]
		public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] DivInf Value);

		[DispId(1610809380)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface)][In] DivInf Value);

		[DispId(1610809381)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool GotoRec([In] int Index);

		[DispId(1610809382)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FirstRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809383)]
		public virtual extern bool NextRec();

		[DispId(1610809384)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool PrevRec();

		[DispId(1610809385)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool LastRec();

		// The members of the implemented interfaces that this class did not declare.
		public virtual extern string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		/// <summary>
		/// Each Flag property holds a SQLFlagConstants value beside the column it is named after.
		/// InitializeFlags takes a single value of that same type.
		/// </summary>
		public virtual extern SQLFlagConstants AbbrFlag { get; set; }
		public virtual extern int Buffer { get; set; }
		public virtual extern int Co { get; set; }
		public virtual extern SQLFlagConstants CoFlag { get; set; }
		/// <summary>
		/// CountRec has only a getter and returns an object marshaled as a VARIANT, so its runtime
		/// type depends on what the COM object places in it.
		/// </summary>
		[DispId(1745027072)]
		public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
		/// <summary>
		/// DateTime properties such as Crtm, Edtm and Trtm cross the COM boundary as the OLE DATE
		/// type under default marshaling.
		/// </summary>
		public virtual extern DateTime Crtm { get; set; }
		public virtual extern SQLFlagConstants CrtmFlag { get; set; }
		public virtual extern int Div { get; set; }
		public virtual extern SQLFlagConstants DivFlag { get; set; }
		public virtual extern int Dsbl { get; set; }
		public virtual extern SQLFlagConstants DsblFlag { get; set; }
		public virtual extern DateTime Edtm { get; set; }
		public virtual extern SQLFlagConstants EdtmFlag { get; set; }
		public virtual extern double Fctr { get; set; }
		public virtual extern SQLFlagConstants FctrFlag { get; set; }
		/// <summary>
		/// The string properties Abbr, Name and Text are marshaled as BSTRs on both get and set.
		/// </summary>
		public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		public virtual extern SQLFlagConstants NameFlag { get; set; }
		public virtual extern int Rfc { get; set; }
		public virtual extern SQLFlagConstants RfcFlag { get; set; }
		public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		public virtual extern SQLFlagConstants TextFlag { get; set; }
		public virtual extern DateTime Trtm { get; set; }
		public virtual extern SQLFlagConstants TrtmFlag { get; set; }
		public virtual extern int User { get; set; }
		public virtual extern SQLFlagConstants UserFlag { get; set; }
	}
}
