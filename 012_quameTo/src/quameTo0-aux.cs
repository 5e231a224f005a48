/*
 * Declares five COM interfaces through which managed code calls objects implemented in an external
 * COM component. No method has a managed body, so the runtime forwards every call to that
 * component. All five interfaces have the same sixteen members in the same order. These cover
 * resetting and flag setup, operations that take a Database and return a bool, taking values from
 * another object of the same kind, and moving by position. Each interface has its own IID and its
 * own run of DispIds, so the shape is shared but the identifiers differ.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo
{

	/// <summary>
	/// The Guid is the IID the runtime asks the COM object for when code casts to this interface.
	/// If it does not match the component's type library, the cast throws InvalidCastException. The
	/// interface is ComImport with no InterfaceType attribute, so it is treated as dual: its
	/// members take vtable slots after the IDispatch methods, in declaration order. Inserting,
	/// removing or reordering a member here moves every later call onto the wrong native method.
	/// </summary>
	[ComImport, Guid("D257A25C-5282-43CD-8229-4CF17551554D"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	public interface _HistInfo
	{
		/// <summary>
		/// InternalCall with MethodCodeType.Runtime means the runtime supplies the call stub, and
		/// no managed body can be written. DispIds here rise by one per member in declaration
		/// order, from 1610809358 for this member to 1610809373 for LastRec, which is the start
		/// plus 15.
		/// </summary>
		[DispId(1610809358)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Clear();
		/// <summary>
		/// The flag value is passed by value and marked [In], so it travels only from caller to
		/// component.
		/// </summary>
		[DispId(1610809359)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void InitializeFlags([In] SQLFlagConstants Value);
		/// <summary>
		/// The method is not PreserveSig, so the runtime checks the native HRESULT. A failing
		/// HRESULT is thrown as an exception, usually COMException, and the bool is the call's
		/// return value. So false and a failure are different outcomes. Options is [Optional]: a C#
		/// caller may omit it, and the compiler then passes the enum's default, zero.
		/// </summary>
		[DispId(1610809360)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
		/// <summary>
		/// Same signature as Add but a separate DispId and vtable slot, so the two are never
		/// interchangeable through this interface.
		/// </summary>
		[DispId(1610809361)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
		[DispId(1610809362)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		/// <summary>
		/// DB is marshalled as a COM interface pointer rather than as IDispatch, so the Database
		/// passed must expose that interface to the component.
		/// </summary>
		[DispId(1610809363)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809364)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		/// <summary>
		/// Options here is a plain int, not DatabaseAddConstants, so an enum value meant for Add
		/// needs an explicit cast. If the argument is omitted, zero is sent.
		/// </summary>
		[DispId(1610809365)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);
		/// <summary>
		/// ListToFill is typed as object and marshalled as IDispatch, so the component reaches it
		/// only through late-bound dispatch calls.
		/// </summary>
		[DispId(1610809366)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// The argument is typed as HistInfo, not as this interface, and goes across as an
		/// interface pointer. With a void return, an error shows up only as an exception.
		/// </summary>
		[DispId(1610809367)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] HistInfo Value);
		[DispId(1610809368)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void AddRec([In][MarshalAs(UnmanagedType.Interface)] HistInfo Value);
		/// <summary>
		/// Index is a plain int. The declaration sets no range, so which values are accepted
		/// depends entirely on the component.
		/// </summary>
		[DispId(1610809369)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool GotoRec([In] int Index);
		/// <summary>
		/// FirstRec, NextRec, PrevRec and LastRec each take no arguments and return a bool. They
		/// occupy four consecutive slots, so their order here must stay as it is.
		/// </summary>
		[DispId(1610809370)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool FirstRec();
		[DispId(1610809371)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool NextRec();
		[DispId(1610809372)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool PrevRec();
		[DispId(1610809373)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool LastRec();
	}

	/// <summary>
	/// Same sixteen members in the same order as _HistInfo, but its DispIds run from 1610809380 to
	/// 1610809395. Only the Guid, the DispIds and the argument type of UpdateRec and AddRec differ.
	/// Member ids cannot be copied from one interface to another.
	/// </summary>
	[ComImport, Guid("52FA8E3E-F3C7-4B8B-A41D-590A6B439684"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	public interface _JobDat
	{
		/// <summary>
		/// In this interface 1610809380 belongs to Clear, while in _JobOp the same number is Edit.
		/// DispIds are resolved per interface, so equal numbers across interfaces do not mean equal
		/// methods.
		/// </summary>
		[DispId(1610809380)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Clear();
		[DispId(1610809381)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void InitializeFlags([In] SQLFlagConstants Value);
		/// <summary>
		/// Options is optional as in _HistInfo.Add. An omitted value arrives at the component as
		/// zero.
		/// </summary>
		[DispId(1610809382)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
		[DispId(1610809383)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
		[DispId(1610809384)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809385)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809386)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809387)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);
		[DispId(1610809388)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// The argument must be a JobDat. The declaration takes no other type.
		/// </summary>
		[DispId(1610809389)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] JobDat Value);
		[DispId(1610809390)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void AddRec([In][MarshalAs(UnmanagedType.Interface)] JobDat Value);
		/// <summary>
		/// The Index range is not limited by the declaration.
		/// </summary>
		[DispId(1610809391)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool GotoRec([In] int Index);
		[DispId(1610809392)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool FirstRec();
		[DispId(1610809393)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool NextRec();
		[DispId(1610809394)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool PrevRec();
		[DispId(1610809395)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool LastRec();
	}

	/// <summary>
	/// Own IID and a DispId run from 1610809364 to 1610809379. This range overlaps _HistInfo's,
	/// where 1610809364 is DeleteBuffer, whereas here it is Clear.
	/// </summary>
	[ComImport, Guid("69A09B76-E4E1-425C-ABB6-CA40760C2F10"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	public interface _JobDsc
	{
		/// <summary>
		/// First of sixteen consecutive DispIds. Adding a member in the middle would need every
		/// later id and vtable slot to be checked against the type library.
		/// </summary>
		[DispId(1610809364)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Clear();
		[DispId(1610809365)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void InitializeFlags([In] SQLFlagConstants Value);
		[DispId(1610809366)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
		[DispId(1610809367)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
		[DispId(1610809368)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809369)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809370)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		/// <summary>
		/// The int Options is not tied to any enum. Omitting it sends zero.
		/// </summary>
		[DispId(1610809371)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);
		[DispId(1610809372)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// The argument must be a JobDsc, marshalled as an interface pointer.
		/// </summary>
		[DispId(1610809373)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] JobDsc Value);
		[DispId(1610809374)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void AddRec([In][MarshalAs(UnmanagedType.Interface)] JobDsc Value);
		[DispId(1610809375)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool GotoRec([In] int Index);
		[DispId(1610809376)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool FirstRec();
		[DispId(1610809377)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool NextRec();
		/// <summary>
		/// A failed HRESULT throws, so callers that loop until false still need exception handling
		/// for component errors.
		/// </summary>
		[DispId(1610809378)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool PrevRec();
		[DispId(1610809379)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool LastRec();
	}

	/// <summary>
	/// DispIds run from 1610809368 to 1610809383. Here 1610809368 is Clear, while in _HistInfo it
	/// is AddRec.
	/// </summary>
	[ComImport, Guid("4892CFCC-155A-4CF2-AE15-9A31A2E0EEA0"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	public interface _JobGrp
	{
		[DispId(1610809368)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Clear();
		[DispId(1610809369)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void InitializeFlags([In] SQLFlagConstants Value);
		/// <summary>
		/// Same optional Options rule as the other Add methods: omitting it passes zero.
		/// </summary>
		[DispId(1610809370)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
		[DispId(1610809371)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
		[DispId(1610809372)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809373)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809374)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809375)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);
		/// <summary>
		/// In this interface FillList is 1610809376, the value _JobOp uses for Clear.
		/// </summary>
		[DispId(1610809376)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// The argument must be a JobGrp.
		/// </summary>
		[DispId(1610809377)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] JobGrp Value);
		[DispId(1610809378)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void AddRec([In][MarshalAs(UnmanagedType.Interface)] JobGrp Value);
		/// <summary>
		/// The declaration does not say whether Index counts from zero or one.
		/// </summary>
		[DispId(1610809379)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool GotoRec([In] int Index);
		[DispId(1610809380)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool FirstRec();
		[DispId(1610809381)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool NextRec();
		[DispId(1610809382)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool PrevRec();
		[DispId(1610809383)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool LastRec();
	}

	/// <summary>
	/// DispIds run from 1610809376 to 1610809391, overlapping both _JobGrp's and _JobDat's ranges
	/// with different members. Vtable order follows declaration order exactly as in the other
	/// interfaces.
	/// </summary>
	[ComImport, Guid("9E30E131-C6CC-4869-B1F0-3E3E2472BA4F"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	public interface _JobOp
	{
		[DispId(1610809376)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void Clear();
		[DispId(1610809377)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void InitializeFlags([In] SQLFlagConstants Value);
		/// <summary>
		/// The bool is the return value. A failure surfaces as an exception, as in every interface
		/// here.
		/// </summary>
		[DispId(1610809378)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
		[DispId(1610809379)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
		[DispId(1610809380)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809381)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		[DispId(1610809382)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);
		/// <summary>
		/// Options is an int with no enum. Omitting it sends zero.
		/// </summary>
		[DispId(1610809383)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);
		[DispId(1610809384)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// The argument must be a JobOp.
		/// </summary>
		[DispId(1610809385)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] JobOp Value);
		[DispId(1610809386)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void AddRec([In][MarshalAs(UnmanagedType.Interface)] JobOp Value);
		/// <summary>
		/// Moves by integer position, with no range stated by the declaration.
		/// </summary>
		[DispId(1610809387)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool GotoRec([In] int Index);
		[DispId(1610809388)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool FirstRec();
		[DispId(1610809389)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool NextRec();
		[DispId(1610809390)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool PrevRec();
		/// <summary>
		/// Last member, so new members belong after it. That keeps every existing vtable slot in
		/// place.
		/// </summary>
		[DispId(1610809391)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		bool LastRec();
	}

}
