/*
 * Makes a creatable COM record class callable from managed code. The class has no fields, so each
 * method call and each property read or write goes straight to the COM object, which holds all the
 * record state. Calls that touch the database take a Database each time rather than storing one
 * here. Most data properties pair a value with a SQLFlagConstants property of the same stem, such
 * as Name and NameFlag, and InitializeFlags takes one value of that flag type.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;
namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// TypeLibType 2 marks the COM class as creatable. ClassInterface None stops the runtime from
	/// generating a class interface, so COM sees only _PrcsStateDef and PrcsStateDef.
	/// </summary>
	[TypeLibType((short)2)]
	[Guid("7D2B0A1F-89A2-4E04-A2D4-E00EA3FD0981")]
	[ClassInterface((short)0)]
	[ComImport]
	public class PrcsStateDefClass : _PrcsStateDef, PrcsStateDef
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809370)]
		public virtual extern void Clear();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809371)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

		/// <summary>
		/// Add and AddBuffer take the same parameters, and Options is marked optional in COM
		/// metadata. What each option does is decided by the COM object.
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

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809378)]
		public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface)][In] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);

		/// <summary>
		/// UpdateRec and AddRec take another PrcsStateDef marshaled as an interface pointer, so a
		/// PrcsStateDefClass instance can be passed.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809379)]
		public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] PrcsStateDef Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809380)]
		public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface)][In] PrcsStateDef Value);

		/// <summary>
		/// Nothing in this class stores a position. Any current record that GotoRec and the First,
		/// Next, Prev and Last calls move is kept by the COM object, and each bool result comes
		/// from it.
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
		public virtual extern string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		public virtual extern SQLFlagConstants AbbrFlag { get; set; }
		/// <summary>
		/// Buffer and CountRec are the two data properties here with no matching Flag property.
		/// </summary>
		public virtual extern int Buffer { get; set; }
		/// <summary>
		/// CountRec is read-only and comes back as object because its getter is marshaled from a
		/// COM VARIANT, so callers should check its runtime type before converting it.
		/// </summary>
		[DispId(1745027072)]
		public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
		/// <summary>
		/// DateTime properties such as Crtm, Edtm and Trtm cross the COM boundary as COM DATE
		/// values.
		/// </summary>
		public virtual extern DateTime Crtm { get; set; }
		public virtual extern SQLFlagConstants CrtmFlag { get; set; }
		public virtual extern int Dsbl { get; set; }
		public virtual extern SQLFlagConstants DsblFlag { get; set; }
		public virtual extern DateTime Edtm { get; set; }
		public virtual extern SQLFlagConstants EdtmFlag { get; set; }
		public virtual extern double Fctr { get; set; }
		public virtual extern SQLFlagConstants FctrFlag { get; set; }
		public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		public virtual extern SQLFlagConstants NameFlag { get; set; }
		public virtual extern int Rfc { get; set; }
		public virtual extern SQLFlagConstants RfcFlag { get; set; }
		public virtual extern int State { get; set; }
		public virtual extern SQLFlagConstants StateFlag { get; set; }
		public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		public virtual extern SQLFlagConstants TextFlag { get; set; }
		public virtual extern DateTime Trtm { get; set; }
		public virtual extern SQLFlagConstants TrtmFlag { get; set; }
		public virtual extern int Typ { get; set; }
		public virtual extern SQLFlagConstants TypFlag { get; set; }
		public virtual extern int User { get; set; }
		public virtual extern SQLFlagConstants UserFlag { get; set; }
	}
}
