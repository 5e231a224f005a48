/*
 * Makes a creatable COM record class callable from managed code. There are no fields, so every
 * method call and every property get or set goes to the COM object that holds the data, and calls
 * that use the database get the Database passed in each time. Apart from Buffer, each data
 * property has a SQLFlagConstants partner with a Flag suffix, the same type InitializeFlags
 * accepts. Its data properties are only int and DateTime values, so unlike PrcsStateDefClass no
 * BSTR strings are marshaled.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;
namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// The Guid is the CLSID used when new creates the COM object. The DispIds on the methods below
	/// are the dispatch IDs for late-bound calls and match the numbers PrcsStateDefClass uses, so
	/// they must stay as the type library defines them.
	/// </summary>
	[Guid("B1C6071A-6D41-439F-9E3B-85A2A891283C")]
	[ClassInterface((short)0)]
	[ComImport]
	[TypeLibType((short)2)]
	public class PrcsStateLogClass : _PrcsStateLog, PrcsStateLog
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809370)]
		public virtual extern void Clear();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809371)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

		/// <summary>
		/// The Database argument is an interface pointer supplied on each call. Options is optional
		/// in COM metadata, and the bool result is whatever the COM object reports.
		/// </summary>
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

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809376)]
		public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809377)]
		public virtual extern bool Find([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] int Options);

		/// <summary>
		/// ListToFill crosses as an IDispatch pointer, so the list object must be reachable through
		/// COM late binding.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809378)]
		public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface)][In] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809379)]
		public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] PrcsStateLog Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809380)]
		public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface)][In] PrcsStateLog Value);

		/// <summary>
		/// GotoRec passes Index with no range check here, so any bounds handling and the resulting
		/// bool come from the COM object.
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

		// The members of the implemented interfaces that this class did not declare.
		public virtual extern int Buffer { get; set; }
		public virtual extern DateTime Crtm { get; set; }
		public virtual extern SQLFlagConstants CrtmFlag { get; set; }
		public virtual extern int Dsbl { get; set; }
		public virtual extern SQLFlagConstants DsblFlag { get; set; }
		public virtual extern DateTime Edtm { get; set; }
		public virtual extern SQLFlagConstants EdtmFlag { get; set; }
		/// <summary>
		/// Fntm, Time, Crtm, Edtm and Trtm are DateTime values that marshal as COM DATE.
		/// </summary>
		public virtual extern DateTime Fntm { get; set; }
		public virtual extern SQLFlagConstants FntmFlag { get; set; }
		public virtual extern int Id { get; set; }
		public virtual extern SQLFlagConstants IdFlag { get; set; }
		public virtual extern int Part { get; set; }
		public virtual extern SQLFlagConstants PartFlag { get; set; }
		public virtual extern int Prcs { get; set; }
		public virtual extern SQLFlagConstants PrcsFlag { get; set; }
		public virtual extern int Rfc { get; set; }
		public virtual extern SQLFlagConstants RfcFlag { get; set; }
		public virtual extern int State { get; set; }
		public virtual extern SQLFlagConstants StateFlag { get; set; }
		public virtual extern DateTime Time { get; set; }
		public virtual extern SQLFlagConstants TimeFlag { get; set; }
		public virtual extern DateTime Trtm { get; set; }
		public virtual extern SQLFlagConstants TrtmFlag { get; set; }
		public virtual extern int User { get; set; }
		public virtual extern SQLFlagConstants UserFlag { get; set; }
		public virtual extern int Wkst { get; set; }
		public virtual extern SQLFlagConstants WkstFlag { get; set; }
	}
}
