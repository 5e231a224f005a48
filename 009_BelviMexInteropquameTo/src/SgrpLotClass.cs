/*
 * Wraps a COM object created by new through the Guid below, and the runtime forwards every extern
 * member to that object. Its methods match SgrpInfClass in names and shape. The only differences
 * are that UpdateRec and AddRec take an SgrpLot. Its five properties are all int apart from
 * SgrpFlag, which is typed SQLFlagConstants.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo;

[Guid("BB01590D-E1D7-4DFF-B24A-D32B4C4834B6")]
[TypeLibType(2)]
[ClassInterface(ClassInterfaceType.None)]
[ComImport]
public class SgrpLotClass : _SgrpLot, SgrpLot
{
	/// <summary>
	/// The same DispId values appear on different methods in SgrpTstClass; dispatch IDs only need
	/// to be unique within one interface, so they do not clash.
	/// </summary>
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809362)]
	public virtual extern void Clear();

	[DispId(1610809363)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

	/// <summary>
	/// Omitting the [Optional] Options argument in C# sends the zero value of DatabaseAddConstants.
	/// </summary>
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809364)]
	public virtual extern bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional] [In] DatabaseAddConstants Options);

	[DispId(1610809365)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional] [In] DatabaseAddConstants Options);

	[DispId(1610809366)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);

	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809367)]
	public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);

	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809368)]
	public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);

	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809369)]
	public virtual extern bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional] [In] int Options);

	/// <summary>
	/// ListToFill is marshaled as an IDispatch pointer whatever its .NET type.
	/// </summary>
	[DispId(1610809370)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);

	/// <summary>
	/// Value is passed as an SgrpLot interface pointer, so a separately created SgrpLotClass or any
	/// other implementation of the interface can be supplied.
	/// </summary>
	[DispId(1610809371)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface), In] SgrpLot Value);

	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809372)]
	public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface), In] SgrpLot Value);

	/// <summary>
	/// The move takes no Database, so it acts on records already held inside the COM object.
	/// </summary>
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	[DispId(1610809373)]
	public virtual extern bool GotoRec([In] int Index);

	[DispId(1610809374)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool FirstRec();

	[DispId(1610809375)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool NextRec();

	[DispId(1610809376)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool PrevRec();

	[DispId(1610809377)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool LastRec();

	// The members of the implemented interfaces that this class did not declare.
	public virtual extern int Buffer { get; set; }
	public virtual extern int Clot { get; set; }
	public virtual extern int Part { get; set; }
	public virtual extern int Sgrp { get; set; }
	/// <summary>
	/// SgrpFlag is the only flag property here and shares SQLFlagConstants with the InitializeFlags
	/// argument.
	/// </summary>
	public virtual extern SQLFlagConstants SgrpFlag { get; set; }
}
