/*
 * Wraps a COM object created by new through the Guid below, and the runtime forwards every extern
 * member to it. The Database methods take the database as a COM interface pointer and return a
 * bool from the object. The navigation methods take no database, so the position they move is held
 * inside the object. Alongside int fields and a double Val, the class exposes a read-only CountRec
 * that arrives as a VARIANT.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo;

[TypeLibType(2)]
[Guid("0BB311BC-B1D7-4C6B-9435-F4D3F8AFCAF2")]
[ClassInterface(ClassInterfaceType.None)]
[ComImport]
public class SgrpTstClass : _SgrpTst, SgrpTst
{
	/// <summary>
	/// This DispId value also appears on SgrpLotClass.FirstRec; dispatch IDs only need to be unique
	/// within one interface.
	/// </summary>
	[DispId(1610809374)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern void Clear();

	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809375)]
	public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

	/// <summary>
	/// In C#, leaving out the [Optional] Options argument passes the zero value of
	/// DatabaseAddConstants.
	/// </summary>
	[DispId(1610809376)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional] [In] DatabaseAddConstants Options);

	[DispId(1610809377)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional] [In] DatabaseAddConstants Options);

	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809378)]
	public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);

	[DispId(1610809379)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);

	[DispId(1610809380)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);

	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809381)]
	public virtual extern bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional] [In] int Options);

	/// <summary>
	/// ListToFill must be reachable through IDispatch because that is how it is marshaled.
	/// </summary>
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809382)]
	public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);

	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809383)]
	public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface), In] SgrpTst Value);

	/// <summary>
	/// Value crosses as an SgrpTst interface pointer, so any implementation of that interface can
	/// be supplied.
	/// </summary>
	[DispId(1610809384)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface), In] SgrpTst Value);

	/// <summary>
	/// The index is sent by value; the range it accepts is set by the COM object.
	/// </summary>
	[DispId(1610809385)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool GotoRec([In] int Index);

	[DispId(1610809386)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool FirstRec();

	[DispId(1610809387)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool NextRec();

	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809388)]
	public virtual extern bool PrevRec();

	[DispId(1610809389)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool LastRec();

	// The members of the implemented interfaces that this class did not declare.
	public virtual extern int Buffer { get; set; }
	public virtual extern int Def { get; set; }
	public virtual extern int Sbno { get; set; }
	/// <summary>
	/// SbnoFlag, SgrpFlag, TestFlag and TsnoFlag each pair with the int of the same stem; Def, Sn
	/// and Val have no flag.
	/// </summary>
	public virtual extern SQLFlagConstants SbnoFlag { get; set; }
	public virtual extern int Sgrp { get; set; }
	public virtual extern SQLFlagConstants SgrpFlag { get; set; }
	public virtual extern int Sn { get; set; }
	public virtual extern int Test { get; set; }
	public virtual extern SQLFlagConstants TestFlag { get; set; }
	public virtual extern int Tsno { get; set; }
	public virtual extern SQLFlagConstants TsnoFlag { get; set; }
	public virtual extern double Val { get; set; }
    /// <summary>
    /// CountRec is get-only and is returned as a VARIANT unpacked to object, so callers must check
    /// or convert its runtime type before use.
    /// </summary>
    [System.Runtime.InteropServices.DispId(1745027072)]
    public virtual extern object CountRec { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
}
