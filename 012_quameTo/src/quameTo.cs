/*
 * Declares five COM classes whose methods have no managed body. Each call is passed by the runtime
 * to the COM object created from the class's Guid, through the interfaces that class lists.
 * GmdlRefClass, GrrCmtClass, GrrDatClass and GrrInfClass declare the same sixteen members.
 * GrrExtClass declares eleven, leaving out Add, AddBuffer, Edit, Delete and DeleteBuffer. Most
 * calls take a Database interface pointer, UpdateRec and AddRec take an instance of the class's
 * own interface type, and GotoRec, FirstRec, NextRec, PrevRec and LastRec take no database at all.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo
{
	/// <summary>
	/// ComImport together with Guid makes `new GmdlRefClass()` create the COM object registered
	/// under that CLSID rather than a managed object, so changing the Guid points creation at a
	/// different registration. ClassInterfaceType.None means no class interface is generated, so
	/// COM clients reach these members through _GmdlRef or GmdlRef. FCanCreate marks the class as
	/// creatable in the type library.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[Guid("40FC43C0-5393-4436-86C3-79248242DF7C")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	public class GmdlRefClass : _GmdlRef, GmdlRef
	{
		/// <summary>
		/// InternalCall with MethodCodeType.Runtime means the runtime's COM interop layer supplies
		/// the body and forwards the call to the COM object. The DispId is the dispatch identifier
		/// used when the member is called late-bound through IDispatch, so it must match the
		/// identifier the COM object uses for this member. In this class the DispIds run from
		/// 1610809364 to 1610809379, rising by one per member in declaration order.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809364)]
		public virtual extern void Clear();
		/// <summary>
		/// The enum is passed by value as an [In] argument, and nothing is returned to the caller.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809365)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
		/// <summary>
		/// Options is marked [Optional] with no default value, so a C# caller that omits it passes
		/// default(DatabaseAddConstants), which is the enum's zero value. DB is marshaled as a
		/// plain COM interface pointer, not as IDispatch.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809366)]
		public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
		/// <summary>
		/// Takes the same arguments as Add but has its own DispId, one higher. An omitted Options
		/// is likewise sent as the zero value.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809367)]
		public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
		/// <summary>
		/// Edit, Delete and DeleteBuffer take only DB. A null DB reaches the COM object as a null
		/// interface pointer, because no managed code runs before the call.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809368)]
		public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809369)]
		public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809370)]
		public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
		/// <summary>
		/// Options here is a plain int, not DatabaseAddConstants. An omitted argument is sent as 0,
		/// and the compiler accepts any int value because there is no enum type to check against.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809371)]
		public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
		/// <summary>
		/// ListToFill is marshaled as an IDispatch pointer, so the object passed must be reachable
		/// through IDispatch. A managed object passed here is handed over through a COM-callable
		/// wrapper.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809372)]
		public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// UpdateRec and AddRec take another GmdlRef as an interface pointer. A GmdlRefClass
		/// instance can therefore be passed directly, because it implements GmdlRef.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809373)]
		public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] GmdlRef Value);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809374)]
		public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] GmdlRef Value);
		/// <summary>
		/// No managed code checks Index before the call, so negative or out-of-range values reach
		/// the COM object as they are.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809375)]
		public virtual extern bool GotoRec([In] int Index);
		/// <summary>
		/// FirstRec, NextRec, PrevRec and LastRec take no arguments, so any position they act on
		/// must be kept inside the COM object. Each one returns the COM method's bool to the
		/// caller.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809376)]
		public virtual extern bool FirstRec();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809377)]
		public virtual extern bool NextRec();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809378)]
		public virtual extern bool PrevRec();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809379)]
		public virtual extern bool LastRec();
	}
	/// <summary>
	/// Has the same sixteen members as GmdlRefClass under its own CLSID. Its DispIds start at
	/// 1610809362, two lower than GmdlRefClass's, so the numbers cannot be copied from one class to
	/// another.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("641BE258-6BE9-438E-B3E6-7DB93CCF7265")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public class GrrCmtClass : _GrrCmt, GrrCmt
	{
		/// <summary>
		/// Clear is this class's first dispatch member. Each later member's DispId rises by one up
		/// to 1610809377 on LastRec.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809362)]
		public virtual extern void Clear();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809363)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809364)]
		public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809365)]
		public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809366)]
		public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809367)]
		public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809368)]
		public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
		/// <summary>
		/// As in the other classes, an omitted int Options is sent as 0.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809369)]
		public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809370)]
		public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// UpdateRec and AddRec here take a GrrCmt, so a GmdlRef instance does not fit these
		/// parameters.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809371)]
		public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] GrrCmt Value);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809372)]
		public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] GrrCmt Value);
		/// <summary>
		/// As in GmdlRefClass, Index goes to the COM object without a managed range check.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809373)]
		public virtual extern bool GotoRec([In] int Index);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809374)]
		public virtual extern bool FirstRec();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809375)]
		public virtual extern bool NextRec();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809376)]
		public virtual extern bool PrevRec();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809377)]
		public virtual extern bool LastRec();
	}
	/// <summary>
	/// Declares the same sixteen members again, with DispIds from 1610809366 to 1610809381.
	/// </summary>
	[Guid("2227BA7D-3C4B-4CF5-999D-D1B1D701C678")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public class GrrDatClass : _GrrDat, GrrDat
	{
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809366)]
		public virtual extern void Clear();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809367)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
		/// <summary>
		/// An omitted Options is again sent as the enum's zero value.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809368)]
		public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809369)]
		public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809370)]
		public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809371)]
		public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809372)]
		public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809373)]
		public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809374)]
		public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// UpdateRec and AddRec take a GrrDat interface pointer, tying both calls to this class's
		/// own interface.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809375)]
		public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] GrrDat Value);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809376)]
		public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] GrrDat Value);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809377)]
		public virtual extern bool GotoRec([In] int Index);
		/// <summary>
		/// Here the DispId attribute comes before MethodImpl. The order of attributes has no effect
		/// on how the call is dispatched.
		/// </summary>
		[DispId(1610809378)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern bool FirstRec();

		[DispId(1610809379)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
				public virtual extern bool NextRec();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809380)]
		public virtual extern bool PrevRec();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809381)]
		public virtual extern bool LastRec();
	}
	/// <summary>
	/// Declares only eleven members. It has Find and FillList but no Add, AddBuffer, Edit, Delete
	/// or DeleteBuffer, so code that makes those calls on the other classes will not compile
	/// against GrrExtClass. Its DispIds run from 1610809398 to 1610809408.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("86069430-0818-49A8-91D5-7D3FA609D4F9")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public class GrrExtClass : _GrrExt, GrrExt
	{
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809398)]
		public virtual extern void Clear();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809399)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
		/// <summary>
		/// Find is the first member here that takes a Database, with the same int Options as the
		/// other classes; an omitted value is sent as 0.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809400)]
		public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
		/// <summary>
		/// ListToFill is marshaled as IDispatch here as well, so callers pass the same kind of
		/// object as in the other classes.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809401)]
		public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// UpdateRec and AddRec take a GrrExt interface pointer, the same pattern the other classes
		/// follow with their own types.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809402)]
		public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] GrrExt Value);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809403)]
		public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] GrrExt Value);
		/// <summary>
		/// GotoRec and the four movement calls after it exist here even though this class has no
		/// write calls.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809404)]
		public virtual extern bool GotoRec([In] int Index);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809405)]
		public virtual extern bool FirstRec();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809406)]
		public virtual extern bool NextRec();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809407)]
		public virtual extern bool PrevRec();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809408)]
		public virtual extern bool LastRec();
	}
	/// <summary>
	/// Declares the same sixteen members as GmdlRefClass, with DispIds from 1610809374 to
	/// 1610809389.
	/// </summary>
	[Guid("527E58DD-71E3-4F00-9D96-F276C745408E")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public class GrrInfClass : _GrrInf, GrrInf
	{
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809374)]
		public virtual extern void Clear();
		[DispId(1610809375)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
		/// <summary>
		/// Add and AddBuffer send the zero value of DatabaseAddConstants when Options is omitted.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809376)]
		public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809377)]
		public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809378)]
		public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809379)]
		public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809380)]
		public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809381)]
		public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
		/// <summary>
		/// In this member the DispId attribute comes first, which again does not change dispatch.
		/// </summary>
		[DispId(1610809382)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
		/// <summary>
		/// UpdateRec and AddRec take a GrrInf interface pointer.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809383)]
		public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] GrrInf Value);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809384)]
		public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] GrrInf Value);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809385)]
		public virtual extern bool GotoRec([In] int Index);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809386)]
		public virtual extern bool FirstRec();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809387)]
		public virtual extern bool NextRec();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809388)]
		public virtual extern bool PrevRec();
		/// <summary>
		/// LastRec carries the last DispId in this class's run, so any new member would need its
		/// own identifier that the COM object also recognizes.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1610809389)]
		public virtual extern bool LastRec();
	}
}
