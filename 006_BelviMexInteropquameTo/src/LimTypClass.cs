/*
 * Wraps a creatable COM class that has the shared record methods plus its data properties declared
 * directly on the class. Most data properties are paired with a SQLFlagConstants property whose
 * name adds Flag, and InitializeFlags takes a single SQLFlagConstants value. Buffer and CountRec
 * have no such pair. Every accessor and method forwards to the COM object. Strings cross as BSTRs
 * and DateTime values as OLE Automation dates.
 */
using System;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// ClassInterfaceType.None keeps the runtime from generating a class interface, so COM sees
	/// only the LimTyp and _LimTyp interfaces.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("43CD9032-3414-41DE-A743-775D09D252D2")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public class LimTypClass : LimTyp, _LimTyp
	{
		[DispId(1610809368)]
		public extern virtual void Clear();
		[DispId(1610809369)]
		public extern virtual void InitializeFlags([In] SQLFlagConstants Value);
		/// <summary>
		/// Options carries [Optional] with no default, so omitting it in C# passes the enum's zero
		/// value.
		/// </summary>
		[DispId(1610809370)]
		public extern virtual bool Add(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB, 
			[In, Optional] DatabaseAddConstants Options);
		[DispId(1610809371)]
		public extern virtual bool AddBuffer(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB, 
			[In, Optional] DatabaseAddConstants Options);
		[DispId(1610809372)]
		public extern virtual bool Edit(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809373)]
		public extern virtual bool Delete(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809374)]
		public extern virtual bool DeleteBuffer(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809375)]
		public extern virtual bool Find(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB, 
			[In, Optional] int Options);
		/// <summary>
		/// ListToFill crosses as an IDispatch pointer, so the object passed must be reachable by
		/// COM late binding.
		/// </summary>
		[DispId(1610809376)]
		public extern virtual bool FillList(
			[In, MarshalAs(UnmanagedType.Interface)] Database DB, 
			[In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// UpdateRec and AddRec accept any LimTyp implementation, passed as an interface pointer.
		/// </summary>
		[DispId(1610809377)]
		public extern virtual void UpdateRec(
			[In, MarshalAs(UnmanagedType.Interface)] LimTyp Value);
		[DispId(1610809378)]
		public extern virtual void AddRec(
			[In, MarshalAs(UnmanagedType.Interface)] LimTyp Value);
		[DispId(1610809379)]
		public extern virtual bool GotoRec(
			[In] int Index);
		[DispId(1610809380)]
		public extern virtual bool FirstRec();
		[DispId(1610809381)]
		public extern virtual bool NextRec();
		[DispId(1610809382)]
		public extern virtual bool PrevRec();
		[DispId(1610809383)]
		public extern virtual bool LastRec();

		// The members of the implemented interfaces that this class did not declare.
		public virtual extern string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		/// <summary>
		/// AbbrFlag follows the pattern of the other Flag properties: one SQLFlagConstants value
		/// stands beside each data property except Buffer and CountRec.
		/// </summary>
		public virtual extern SQLFlagConstants AbbrFlag { get; set; }
		public virtual extern int Buffer { get; set; }
		/// <summary>
		/// CountRec has only a getter and comes back as a VARIANT mapped to object, so callers must
		/// convert it themselves.
		/// </summary>
		[DispId(1745027072)]
		public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
		/// <summary>
		/// DateTime properties cross COM as OLE Automation DATE values under default interop
		/// marshaling.
		/// </summary>
		public virtual extern DateTime Crtm { get; set; }
		public virtual extern SQLFlagConstants CrtmFlag { get; set; }
		public virtual extern int Dsbl { get; set; }
		public virtual extern SQLFlagConstants DsblFlag { get; set; }
		public virtual extern DateTime Edtm { get; set; }
		public virtual extern SQLFlagConstants EdtmFlag { get; set; }
		public virtual extern double Fctr { get; set; }
		public virtual extern SQLFlagConstants FctrFlag { get; set; }
		/// <summary>
		/// Of these properties, only CountRec, Ltyp, LtypFlag, Name and NameFlag carry an explicit
		/// DispId.
		/// </summary>
		[DispId(1745027092)]
		public virtual extern int Ltyp { get; set; }
		[DispId(1745027093)]
		public virtual extern SQLFlagConstants LtypFlag { get; set; }
		/// <summary>
		/// The MarshalAs attributes on the getter return and the setter parameter make Name cross
		/// as a BSTR in both directions, as Abbr and Text do.
		/// </summary>
		[DispId(1745027086)]
		public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		[DispId(1745027087)]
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
