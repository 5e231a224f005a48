/*
 * Exposes the COM class registered under its own class Guid to managed code; constructing a
 * UnitTypClass creates the component object, and the runtime forwards every extern member to it
 * through _UnitTyp or UnitTyp. Its methods mirror TestGrpClass one for one, but UpdateRec and
 * AddRec take UnitTyp, the field pairs include Utyp and UtypFlag instead of Tsgp and TsgpFlag, and
 * no CountRec property is declared.
 */
namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// This class binds to its own COM class Guid. Its dispatch identifiers repeat those of
	/// TestGrpClass exactly, so each member's number must be kept in step with its own interface,
	/// not with its position in this list.
	/// </summary>
	[System.Runtime.InteropServices.ComImport]
	[System.Runtime.InteropServices.TypeLibType((short)2)]
	[System.Runtime.InteropServices.ClassInterface((short)0)]
	[System.Runtime.InteropServices.Guid("7E94C46D-58B5-4917-BE13-1D634D08A25B")]
	public class UnitTypClass : _UnitTyp, UnitTyp
	{
		/// <summary>
		/// The DispIds in this class are written in decimal; 1610809368 here is 0x60030018, which
		/// lets them be compared with the hex ids of the interfaces, and they step by one up to
		/// 1610809383 on LastRec.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809368)]
		public virtual extern  void Clear();
		/// <summary>
		/// InitializeFlags shares its parameter type, SQLFlagConstants, with every Flag property
		/// below, and receives its value by value.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809369)]
		public virtual extern  void InitializeFlags([System.Runtime.InteropServices.In] SQLFlagConstants Value);
		/// <summary>
		/// Add(db) alone is accepted because Options is Optional, and the value sent is
		/// default(DatabaseAddConstants), that is 0, whether or not that enum names a member with
		/// that value.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809370)]
		public virtual extern  bool Add([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809371)]
		public virtual extern  bool AddBuffer([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
		/// <summary>
		/// Edit passes only DB; a null reference is not caught here and reaches the component as a
		/// null interface pointer.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809372)]
		public virtual extern  bool Edit([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809373)]
		public virtual extern  bool Delete([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809374)]
		public virtual extern  bool DeleteBuffer([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
		/// <summary>
		/// Options on Find is an int, not DatabaseAddConstants, so enum values used with Add need
		/// an explicit cast before they compile here.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809375)]
		public virtual extern  bool Find([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.Optional()] int Options);
		/// <summary>
		/// FillList hands over ListToFill as an IDispatch pointer; if ListToFill is itself a COM
		/// object, the component receives that object's own IDispatch.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809376)]
		public virtual extern  bool FillList([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, 
																																																								[System.Runtime.InteropServices.In] 
																										[System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// This method takes the UnitTyp interface. As with the other classes, Value is marshaled
		/// as an interface pointer and passed one-way.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809377)]
		public virtual extern  void UpdateRec([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] UnitTyp Value);
		/// <summary>
		/// AddRec, like UpdateRec, accepts only a reference typed as UnitTyp; a UnitTypClass
		/// instance qualifies because the class implements that interface, and the object is passed
		/// as an interface pointer.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809378)]
		public virtual extern  void AddRec([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] UnitTyp Value);
		/// <summary>
		/// GotoRec and the four navigation methods after it each return a bool from the component
		/// and take at most the one Index argument, so any state they move through is held by the
		/// component object.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809379)]
		public virtual extern  bool GotoRec([System.Runtime.InteropServices.In] int Index);
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809380)]
		public virtual extern  bool FirstRec();
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809381)]
		public virtual extern  bool NextRec();
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809382)]
		public virtual extern  bool PrevRec();
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[System.Runtime.InteropServices.DispId(1610809383)]
		public virtual extern  bool LastRec();

		// The members of the implemented interfaces that this class did not declare.
		public virtual extern string Abbr { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
		/// <summary>
		/// Each field property is declared right before its Flag partner; the class forwards all of
		/// them to its interfaces, so the order here does not decide any slot, unlike the order
		/// inside an interface declaration.
		/// </summary>
		public virtual extern SQLFlagConstants AbbrFlag { get; set; }
		/// <summary>
		/// Buffer is an int with no Flag partner.
		/// </summary>
		public virtual extern int Buffer { get; set; }
		/// <summary>
		/// Crtm, Edtm and Trtm are DateTime, which crosses as an OLE Automation DATE, a double
		/// counting days, so values are limited to that format's range and precision.
		/// </summary>
		public virtual extern System.DateTime Crtm { get; set; }
		public virtual extern SQLFlagConstants CrtmFlag { get; set; }
		public virtual extern int Dsbl { get; set; }
		public virtual extern SQLFlagConstants DsblFlag { get; set; }
		public virtual extern System.DateTime Edtm { get; set; }
		public virtual extern SQLFlagConstants EdtmFlag { get; set; }
		public virtual extern double Fctr { get; set; }
		public virtual extern SQLFlagConstants FctrFlag { get; set; }
		/// <summary>
		/// Name, Abbr and Text use BSTR marshaling both ways; the runtime allocates and frees the
		/// BSTR for each call, and a null string travels as a null BSTR.
		/// </summary>
		public virtual extern string Name { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
		public virtual extern SQLFlagConstants NameFlag { get; set; }
		public virtual extern int Rfc { get; set; }
		public virtual extern SQLFlagConstants RfcFlag { get; set; }
		public virtual extern string Text { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
		public virtual extern SQLFlagConstants TextFlag { get; set; }
		public virtual extern System.DateTime Trtm { get; set; }
		public virtual extern SQLFlagConstants TrtmFlag { get; set; }
		public virtual extern int User { get; set; }
		public virtual extern SQLFlagConstants UserFlag { get; set; }
		/// <summary>
		/// Utyp and UtypFlag stand where TestGrpClass has Tsgp and TsgpFlag, and they come after
		/// User as the last pair.
		/// </summary>
		public virtual extern int Utyp { get; set; }
		public virtual extern SQLFlagConstants UtypFlag { get; set; }
	}
}
