/*
 * Wraps a COM object created by new through the Guid below, and the runtime forwards every extern
 * member to it. The method set matches SgrpInfClass, SgrpLotClass and SgrpTstClass, with UpdateRec
 * and AddRec taking a ShftDat. Its properties include strings marshaled as BSTR, DateTime values,
 * ints and a double. Most value properties are paired with a SQLFlagConstants property named with
 * a Flag suffix, and a read-only CountRec comes back as a VARIANT.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo;

[Guid("0972B939-49BA-4FB4-A892-9AA48DC68108")]
[ClassInterface(ClassInterfaceType.None)]
[TypeLibType(2)]
[ComImport]
public class ShftDatClass : _ShftDat, ShftDat
{
	[DispId(1610809370)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern void Clear();

	/// <summary>
	/// InitializeFlags takes one SQLFlagConstants value, the same type as every Flag property
	/// below.
	/// </summary>
	[DispId(1610809371)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

	/// <summary>
	/// Omitting the [Optional] Options argument in C# sends the zero value of DatabaseAddConstants.
	/// </summary>
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809372)]
	public virtual extern bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional] [In] DatabaseAddConstants Options);

	[DispId(1610809373)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional] [In] DatabaseAddConstants Options);

	/// <summary>
	/// Edit shares its DispId value with SgrpTstClass.Clear; the IDs only need to be unique within
	/// one interface.
	/// </summary>
	[DispId(1610809374)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);

	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809375)]
	public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);

	[DispId(1610809376)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);

	[DispId(1610809377)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional] [In] int Options);

	/// <summary>
	/// ListToFill is marshaled as IDispatch, so it must be an object COM can call through that
	/// interface.
	/// </summary>
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809378)]
	public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);

	[DispId(1610809379)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface), In] ShftDat Value);

	/// <summary>
	/// Value is a ShftDat interface pointer, so another ShftDatClass instance or any other
	/// implementation can be passed.
	/// </summary>
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809380)]
	public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface), In] ShftDat Value);

	[DispId(1610809381)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool GotoRec([In] int Index);

	[DispId(1610809382)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool FirstRec();

	[DispId(1610809383)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool NextRec();

	[DispId(1610809384)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool PrevRec();

	[DispId(1610809385)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool LastRec();

	// The members of the implemented interfaces that this class did not declare.
	public virtual extern string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
	public virtual extern SQLFlagConstants AbbrFlag { get; set; }
	public virtual extern int Buffer { get; set; }
	/// <summary>
	/// CountRec is get-only and comes back as a VARIANT unpacked to object, so its runtime type
	/// must be checked before use.
	/// </summary>
	[DispId(1745027072)]
	public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
	/// <summary>
	/// DateTime values cross COM as the OLE Automation DATE type, converted on each get and set.
	/// </summary>
	public virtual extern System.DateTime Crtm { get; set; }
	public virtual extern SQLFlagConstants CrtmFlag { get; set; }
	public virtual extern int Dsbl { get; set; }
	public virtual extern SQLFlagConstants DsblFlag { get; set; }
	public virtual extern System.DateTime Edtm { get; set; }
	public virtual extern SQLFlagConstants EdtmFlag { get; set; }
	/// <summary>
	/// Fctr is the only double here and is paired with FctrFlag like the other flagged fields.
	/// </summary>
	public virtual extern double Fctr { get; set; }
	public virtual extern SQLFlagConstants FctrFlag { get; set; }
	/// <summary>
	/// Name and Text, like Abbr, are marshaled as BSTR. Each get converts the returned BSTR into a
	/// managed string, and each set builds a new BSTR from the managed string.
	/// </summary>
	public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
	public virtual extern SQLFlagConstants NameFlag { get; set; }
	public virtual extern int Rfc { get; set; }
	public virtual extern SQLFlagConstants RfcFlag { get; set; }
	public virtual extern int Shft { get; set; }
	public virtual extern SQLFlagConstants ShftFlag { get; set; }
	public virtual extern int Shgp { get; set; }
	public virtual extern SQLFlagConstants ShgpFlag { get; set; }
	public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
	public virtual extern SQLFlagConstants TextFlag { get; set; }
	public virtual extern System.DateTime Trtm { get; set; }
	public virtual extern SQLFlagConstants TrtmFlag { get; set; }
	public virtual extern int User { get; set; }
	public virtual extern SQLFlagConstants UserFlag { get; set; }
}
