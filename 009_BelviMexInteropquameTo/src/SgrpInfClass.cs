/*
 * Wraps a COM object, created by new through the Guid below, that carries one record's fields as
 * properties and moves them to and from a Database. Every method that takes the database gets it
 * as a COM interface pointer and returns a bool produced by the COM object. The navigation methods
 * take no database, so the position they move is held inside the object. Several value properties
 * have a companion SQLFlagConstants property with the same stem plus Flag, and InitializeFlags
 * takes that same type.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo;

[Guid("6EB2EA09-DC1A-4FEE-ACD2-19EAEB98E2AF")]
[TypeLibType(2)]
[ClassInterface(ClassInterfaceType.None)]
[ComImport]
public class SgrpInfClass : _SgrpInf, SgrpInf
{
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809382)]
	public virtual extern void Clear();

	[DispId(1610809383)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

	/// <summary>
	/// Options is [Optional] without a default value, so omitting it in C# sends the zero value of
	/// DatabaseAddConstants.
	/// </summary>
	[DispId(1610809384)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional] [In] DatabaseAddConstants Options);

	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809385)]
	public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional] [In] DatabaseAddConstants Options);

	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809386)]
	public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);

	[DispId(1610809387)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);

	[DispId(1610809388)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);

	[DispId(1610809389)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional] [In] int Options);

	/// <summary>
	/// ListToFill is marshaled as IDispatch, so any object passed must be reachable through
	/// IDispatch; the bool result comes back from the COM object.
	/// </summary>
	[DispId(1610809390)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);

	/// <summary>
	/// Value crosses as an interface pointer, so any SgrpInf implementation can be passed,
	/// including another SgrpInfClass.
	/// </summary>
	[DispId(1610809391)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface), In] SgrpInf Value);

	[DispId(1610809392)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface), In] SgrpInf Value);

	/// <summary>
	/// Index is passed by value and one way; whether it counts from 0 or 1 is up to the COM object.
	/// </summary>
	[DispId(1610809393)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool GotoRec([In] int Index);

	[DispId(1610809394)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool FirstRec();

	[DispId(1610809395)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool NextRec();

	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809396)]
	public virtual extern bool PrevRec();

	[DispId(1610809397)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool LastRec();

	// The members of the implemented interfaces that this class did not declare.
	[DispId(1745027108)]
	public virtual extern int Buffer { get; set; }
	/// <summary>
	/// DateTime properties cross COM as the OLE Automation DATE type, converted on every get and
	/// set.
	/// </summary>
	public virtual extern System.DateTime Crtm { get; set; }
	public virtual extern SQLFlagConstants CrtmFlag { get; set; }
	/// <summary>
	/// Dsbl is typed int, not SgrpInfDsblConstants, so storing one of that enum's values here needs
	/// an explicit cast.
	/// </summary>
	public virtual extern int Dsbl { get; set; }
	public virtual extern System.DateTime Edtm { get; set; }
	public virtual extern SQLFlagConstants EdtmFlag { get; set; }
	public virtual extern int Empl { get; set; }
	public virtual extern int Flag { get; set; }
	public virtual extern int Job { get; set; }
	public virtual extern int Lot { get; set; }
	public virtual extern int Part { get; set; }
	public virtual extern int Prcs { get; set; }
	public virtual extern int Ptrv { get; set; }
	[DispId(1745027106)]
	public virtual extern int Sgrp { get; set; }
	[DispId(1745027107)]
	public virtual extern SQLFlagConstants SgrpFlag { get; set; }
	public virtual extern int Sgsz { get; set; }
	public virtual extern System.DateTime Sgtm { get; set; }
	public virtual extern int Splt { get; set; }
	[DispId(1745027126)]
	public virtual extern System.DateTime Trtm { get; set; }
	[DispId(1745027127)]
	public virtual extern SQLFlagConstants TrtmFlag { get; set; }
	public virtual extern int User { get; set; }
	public virtual extern SQLFlagConstants UserFlag { get; set; }
}
