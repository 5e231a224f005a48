/*
 * Makes a creatable COM record class callable from managed code. All members are extern and the
 * class holds no fields, so each call and each property access reaches the COM object that keeps
 * the record. Its data properties mirror PrcsStateDefClass, with Area and Prut in place of State
 * and Typ and without CountRec. Every data property except Buffer has a SQLFlagConstants partner,
 * the type InitializeFlags takes.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;
namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// The Guid is the CLSID that new uses to create the COM object, and TypeLibType 2 marks that
	/// COM class as creatable.
	/// </summary>
	[Guid("38476FA7-494C-4A29-8400-3C98CC4ADF97")]
	[ClassInterface((short)0)]
	[ComImport]
	[TypeLibType((short)2)]
	public class PrcsUntClass : _PrcsUnt, PrcsUnt
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809370)]
		public virtual extern void Clear();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809371)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

		/// <summary>
		/// Options is optional in COM metadata. Add and AddBuffer differ here only in DispId, and
		/// what separates them is decided by the COM object.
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
		/// ListToFill is marshaled as IDispatch, so a managed list passed here must be COM-visible.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809378)]
		public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface)][In] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);

		/// <summary>
		/// Another PrcsUnt passed here is sent as an interface pointer, so the COM object reads it
		/// through the PrcsUnt interface.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809379)]
		public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] PrcsUnt Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809380)]
		public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface)][In] PrcsUnt Value);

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
		public virtual extern string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		public virtual extern SQLFlagConstants AbbrFlag { get; set; }
		public virtual extern int Area { get; set; }
		public virtual extern SQLFlagConstants AreaFlag { get; set; }
		/// <summary>
		/// Buffer is the only data property here without a Flag partner.
		/// </summary>
		public virtual extern int Buffer { get; set; }
		public virtual extern DateTime Crtm { get; set; }
		public virtual extern SQLFlagConstants CrtmFlag { get; set; }
		public virtual extern int Dsbl { get; set; }
		public virtual extern SQLFlagConstants DsblFlag { get; set; }
		public virtual extern DateTime Edtm { get; set; }
		public virtual extern SQLFlagConstants EdtmFlag { get; set; }
		/// <summary>
		/// Fctr is a double, the only floating-point property, and FctrFlag is its partner.
		/// </summary>
		public virtual extern double Fctr { get; set; }
		public virtual extern SQLFlagConstants FctrFlag { get; set; }
		/// <summary>
		/// Abbr, Name and Text are marshaled as BSTR in both directions, so a null string and an
		/// empty string may reach COM differently.
		/// </summary>
		public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		public virtual extern SQLFlagConstants NameFlag { get; set; }
		public virtual extern int Prut { get; set; }
		public virtual extern SQLFlagConstants PrutFlag { get; set; }
		public virtual extern int Rfc { get; set; }
		public virtual extern SQLFlagConstants RfcFlag { get; set; }
		public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		public virtual extern SQLFlagConstants TextFlag { get; set; }
		/// <summary>
		/// Trtm, Crtm and Edtm marshal as COM DATE values.
		/// </summary>
		public virtual extern DateTime Trtm { get; set; }
		public virtual extern SQLFlagConstants TrtmFlag { get; set; }
		public virtual extern int User { get; set; }
		public virtual extern SQLFlagConstants UserFlag { get; set; }
	}
}
