/*
 * Constructing this class with new asks COM to create the object registered under the Guid below,
 * and the runtime forwards every extern member to that object. Only Find and FillList reach a
 * Database. Clear and InitializeFlags act on the object alone. AddRec and UpdateRec take another
 * object of the same interface. The navigation methods take at most an index, so any rows they
 * move across live inside the COM object.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo;

[Guid("38A5E29C-2ACA-4EED-ADFE-974CC93EC30C")]
[TypeLibType(2)]
[ClassInterface(ClassInterfaceType.None)]
[ComImport]
public class SgrpExtCorpClass : _SgrpExtCorp, SgrpExtCorp
{
	[DispId(1610809414)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern void Clear();

	[DispId(1610809415)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

	/// <summary>
	/// Options is [Optional] with no default value, so a C# caller that omits it sends 0.
	/// </summary>
	[DispId(1610809416)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional] [In] int Options);

	/// <summary>
	/// ListToFill crosses as an IDispatch pointer, so it must be an object COM can call through
	/// IDispatch.
	/// </summary>
	[DispId(1610809417)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);

	[DispId(1610809418)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface), In] SgrpExtCorp Value);

	[DispId(1610809419)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface), In] SgrpExtCorp Value);

	[DispId(1610809420)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool GotoRec([In] int Index);

	[DispId(1610809421)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool FirstRec();

	[DispId(1610809422)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool NextRec();

	[DispId(1610809423)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool PrevRec();

	[DispId(1610809424)]
	[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
	public virtual extern bool LastRec();
}
