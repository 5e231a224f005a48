/*
 * Declares five COM coclass wrappers that let .NET code create and call record objects served by a
 * registered COM component. Each class is marked ComImport with its own Guid, so `new` asks COM
 * for an instance of that class ID and throws a COMException if the class is not registered. Every
 * method and property is extern and has no managed body; the runtime forwards each call to the COM
 * object through the interfaces the class lists. Each class offers the same sixteen methods: Clear
 * and InitializeFlags, then Add, AddBuffer, Edit, Delete, DeleteBuffer, Find and FillList, each
 * taking a Database interface, then UpdateRec, AddRec and the
 * GotoRec/FirstRec/NextRec/PrevRec/LastRec group. The classes differ mainly in their data
 * properties.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
	/// <summary>
	/// ClassInterface None means the runtime generates no class interface of its own; the object is
	/// reached only through _SmplReqActMsg and SmplReqActMsg, so those two interfaces must declare
	/// every member listed here.
	/// </summary>
	[ComImport]
	[Guid("33AA2CA9-9808-4F49-BC32-8140E3853938")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	public class SmplReqActMsgClass : _SmplReqActMsg, SmplReqActMsg
	{
		/// <summary>
		/// DispIds here run from 1610809368 for Clear up to 1610809383 for LastRec, one per method
		/// in declaration order; late-bound callers dispatch by these numbers, so they must match
		/// this class's own type library and cannot be copied from a sibling class.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809368)]
		public extern virtual void Clear();

		/// <summary>
		/// Takes one SQLFlagConstants value, the same enum type used by CoacFlag below; the effect
		/// on the object's flags is decided by the COM component.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809369)]
		public extern virtual void InitializeFlags([In] SQLFlagConstants Value);

		/// <summary>
		/// The Database argument is marshalled as a COM interface pointer, so it must be an object
		/// implementing the Database interface; the Optional attribute lets C# callers leave out
		/// Options, and the default value is then passed.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809370)]
		public extern virtual bool Add([MarshalAs(UnmanagedType.Interface)][In] Database DB, [In][Optional] DatabaseAddConstants Options);

		/// <summary>
		/// Same signature and marshalling as Add; the two are separate dispatch entries, 1610809370
		/// and 1610809371, on the COM side.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809371)]
		public extern virtual bool AddBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB, [In][Optional] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809372)]
		public extern virtual bool Edit([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809373)]
		public extern virtual bool Delete([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809374)]
		public extern virtual bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		/// <summary>
		/// Options here is a plain int, not a DatabaseAddConstants value as in Add and AddBuffer,
		/// and can likewise be omitted by C# callers.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809375)]
		public extern virtual bool Find([MarshalAs(UnmanagedType.Interface)][In] Database DB, [In][Optional] int Options);

		/// <summary>
		/// ListToFill is marshalled as IDispatch, so whatever object is passed must be reachable
		/// through a COM dispatch interface; a managed object has to be COM-visible for this call
		/// to succeed.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809376)]
		public extern virtual bool FillList([MarshalAs(UnmanagedType.Interface)][In] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);

		/// <summary>
		/// Takes another record of this same interface type, SmplReqActMsg, marshalled as a COM
		/// interface pointer; records of the sibling classes cannot be passed here because their
		/// interfaces differ.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809377)]
		public extern virtual void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] SmplReqActMsg Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809378)]
		public extern virtual void AddRec([MarshalAs(UnmanagedType.Interface)][In] SmplReqActMsg Value);

		/// <summary>
		/// Index travels as a 32-bit int; the bool result, like those of the navigation calls
		/// below, is converted from the COM return value by the runtime.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809379)]
		public extern virtual bool GotoRec([In] int Index);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809380)]
		public extern virtual bool FirstRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809381)]
		public extern virtual bool NextRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809382)]
		public extern virtual bool PrevRec();

		[DispId(1610809383)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool LastRec();

		// The members of the implemented interfaces that this class did not declare.
		public virtual extern int Buffer { get; set; }
		/// <summary>
		/// Coac is paired with CoacFlag, the only property in this class that has a matching
		/// SQLFlagConstants companion.
		/// </summary>
		public virtual extern int Coac { get; set; }
		public virtual extern SQLFlagConstants CoacFlag { get; set; }
		public virtual extern int Ndx { get; set; }
		public virtual extern int Opt { get; set; }
		/// <summary>
		/// Text crosses the COM boundary as a BSTR in both directions, so the runtime allocates and
		/// frees the native string on each get and set.
		/// </summary>
		public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		public virtual extern int Wkst { get; set; }
	    /// <summary>
	    /// IndexerName makes this indexer appear under the name Count to other .NET languages,
	    /// while C# reads it as obj[db]; the getter returns a VARIANT converted to object, and its
	    /// DispId 1745027073 is shared by the four classes that have this indexer.
	    /// </summary>
	    [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
	    public virtual extern object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
	}
	/// <summary>
	/// Same shape as SmplReqActMsgClass but created under a different class ID and reached through
	/// _SmplReqActPs and SmplReqActPs.
	/// </summary>
	[Guid("EF6660FC-7BEC-4437-AC0C-E6A98ADFFD1C")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class SmplReqActPsClass : _SmplReqActPs, SmplReqActPs
	{
		/// <summary>
		/// The method DispIds in this class start at 1610809370, two higher than in
		/// SmplReqActMsgClass, so the same method name maps to a different dispatch number here;
		/// LastRec ends at 1610809385.
		/// </summary>
		[DispId(1610809370)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual void Clear();

		[DispId(1610809371)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual void InitializeFlags([In] SQLFlagConstants Value);

		/// <summary>
		/// Add is 1610809372 in this class but 1610809370 in SmplReqActMsgClass, which shows why
		/// DispIds must be kept per class.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809372)]
		public extern virtual bool Add([MarshalAs(UnmanagedType.Interface)][In] Database DB, [In][Optional] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809373)]
		public extern virtual bool AddBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB, [In][Optional] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809374)]
		public extern virtual bool Edit([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809375)]
		public extern virtual bool Delete([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809376)]
		public extern virtual bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809377)]
		public extern virtual bool Find([MarshalAs(UnmanagedType.Interface)][In] Database DB, [In][Optional] int Options);

		[DispId(1610809378)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool FillList([MarshalAs(UnmanagedType.Interface)][In] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);

		/// <summary>
		/// Accepts only a SmplReqActPs interface, tying record copies to this class family.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809379)]
		public extern virtual void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] SmplReqActPs Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809380)]
		public extern virtual void AddRec([MarshalAs(UnmanagedType.Interface)][In] SmplReqActPs Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809381)]
		public extern virtual bool GotoRec([In] int Index);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809382)]
		public extern virtual bool FirstRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809383)]
		public extern virtual bool NextRec();

		[DispId(1610809384)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool PrevRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809385)]
		public extern virtual bool LastRec();

		// The members of the implemented interfaces that this class did not declare.
		public virtual extern int Buffer { get; set; }
		public virtual extern int Coac { get; set; }
		public virtual extern SQLFlagConstants CoacFlag { get; set; }
		public virtual extern int Ndx { get; set; }
		public virtual extern int Opt { get; set; }
		/// <summary>
		/// Part, Prcs and State appear here in place of the Text and Wkst properties of
		/// SmplReqActMsgClass; all three are plain ints.
		/// </summary>
		public virtual extern int Part { get; set; }
		public virtual extern int Prcs { get; set; }
		public virtual extern int State { get; set; }
	    /// <summary>
	    /// Same Count indexer as the other record classes: one Database argument in, a VARIANT
	    /// converted to object out.
	    /// </summary>
	    [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
	    public virtual extern object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
	}
	/// <summary>
	/// Third variant, reached through _SmplReqActSr and SmplReqActSr; its method DispIds start at
	/// 1610809372 and end at 1610809387.
	/// </summary>
	[ComImport]
	[Guid("8A2947BE-41DE-45F6-82A9-6E5F0E3A57B9")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class SmplReqActSrClass : _SmplReqActSr, SmplReqActSr
	{
		/// <summary>
		/// Clear here is dispatch number 1610809372, four above the same method in
		/// SmplReqActMsgClass.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809372)]
		public extern virtual void Clear();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809373)]
		public extern virtual void InitializeFlags([In] SQLFlagConstants Value);

		[DispId(1610809374)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool Add([MarshalAs(UnmanagedType.Interface)][In] Database DB, [In][Optional] DatabaseAddConstants Options);

		[DispId(1610809375)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool AddBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB, [In][Optional] DatabaseAddConstants Options);

		[DispId(1610809376)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool Edit([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[DispId(1610809377)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool Delete([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809378)]
		public extern virtual bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809379)]
		public extern virtual bool Find([MarshalAs(UnmanagedType.Interface)][In] Database DB, [In][Optional] int Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809380)]
		public extern virtual bool FillList([MarshalAs(UnmanagedType.Interface)][In] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);

		/// <summary>
		/// UpdateRec and AddRec here take SmplReqActSr, so only objects of this interface family
		/// are accepted.
		/// </summary>
		[DispId(1610809381)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] SmplReqActSr Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809382)]
		public extern virtual void AddRec([MarshalAs(UnmanagedType.Interface)][In] SmplReqActSr Value);

		[DispId(1610809383)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool GotoRec([In] int Index);

		[DispId(1610809384)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool FirstRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809385)]
		public extern virtual bool NextRec();

		[DispId(1610809386)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool PrevRec();

		[DispId(1610809387)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool LastRec();

		// The members of the implemented interfaces that this class did not declare.
		public virtual extern int Buffer { get; set; }
		public virtual extern int Coac { get; set; }
		public virtual extern SQLFlagConstants CoacFlag { get; set; }
		public virtual extern int Ndx { get; set; }
		public virtual extern int Opt { get; set; }
		public virtual extern int Part { get; set; }
		public virtual extern int Prcs { get; set; }
		/// <summary>
		/// Sreq is an int here; SmplReqClass also declares an int Sreq, but with its own DispId and
		/// a SreqFlag companion.
		/// </summary>
		public virtual extern int Sreq { get; set; }
		public virtual extern int Wkst { get; set; }
	    /// <summary>
	    /// Identical indexer declaration to the other three classes that have one, including DispId
	    /// 1745027073.
	    /// </summary>
	    [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
	    public virtual extern object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
	}
	/// <summary>
	/// Fourth variant, reached through _SmplReqCoPr and SmplReqCoPr; its method DispIds, 1610809368
	/// to 1610809383, happen to match SmplReqActMsgClass.
	/// </summary>
	[Guid("B343A3A6-A81F-4B2C-B854-B8153FDD708F")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class SmplReqCoPrClass : _SmplReqCoPr, SmplReqCoPr
	{
		/// <summary>
		/// Although the numbers equal those of SmplReqActMsgClass, they belong to a different
		/// interface, so a call is resolved only against this object's own type information.
		/// </summary>
		[DispId(1610809368)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual void Clear();

		[DispId(1610809369)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual void InitializeFlags([In] SQLFlagConstants Value);

		[DispId(1610809370)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool Add([MarshalAs(UnmanagedType.Interface)][In] Database DB, [In][Optional] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809371)]
		public extern virtual bool AddBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB, [In][Optional] DatabaseAddConstants Options);

		[DispId(1610809372)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool Edit([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[DispId(1610809373)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool Delete([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809374)]
		public extern virtual bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[DispId(1610809375)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool Find([MarshalAs(UnmanagedType.Interface)][In] Database DB, [In][Optional] int Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809376)]
		public extern virtual bool FillList([MarshalAs(UnmanagedType.Interface)][In] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);

		/// <summary>
		/// Takes a SmplReqCoPr interface; passing an object of another record class fails when the
		/// runtime tries to obtain this interface from it.
		/// </summary>
		[DispId(1610809377)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] SmplReqCoPr Value);

		[DispId(1610809378)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual void AddRec([MarshalAs(UnmanagedType.Interface)][In] SmplReqCoPr Value);

		[DispId(1610809379)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool GotoRec([In] int Index);

		[DispId(1610809380)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool FirstRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809381)]
		public extern virtual bool NextRec();

		[DispId(1610809382)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool PrevRec();

		[DispId(1610809383)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool LastRec();

		// The members of the implemented interfaces that this class did not declare.
		public virtual extern int Buffer { get; set; }
		/// <summary>
		/// Cmp is unique to this class; Coac and CoacFlag follow with the same types as in the
		/// activity classes.
		/// </summary>
		public virtual extern int Cmp { get; set; }
		public virtual extern int Coac { get; set; }
		public virtual extern SQLFlagConstants CoacFlag { get; set; }
		public virtual extern int Ndx { get; set; }
		public virtual extern int Prcs { get; set; }
	    /// <summary>
	    /// The last of the four classes that expose the Count indexer; SmplReqClass below has a
	    /// CountRec property instead.
	    /// </summary>
	    [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
	    public virtual extern object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
	}
	/// <summary>
	/// Fifth and widest class, reached through _SmplReq and SmplReq; its method DispIds run from
	/// 1610809380 to 1610809395.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[Guid("23213B63-2B75-4A6B-BA8D-DE81A2E9B643")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class SmplReqClass : _SmplReq, SmplReq
	{
		/// <summary>
		/// Clear is 1610809380 here, the highest starting number among the five classes.
		/// </summary>
		[DispId(1610809380)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual void Clear();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809381)]
		public extern virtual void InitializeFlags([In] SQLFlagConstants Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809382)]
		public extern virtual bool Add([MarshalAs(UnmanagedType.Interface)][In] Database DB, [In][Optional] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809383)]
		public extern virtual bool AddBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB, [In][Optional] DatabaseAddConstants Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809384)]
		public extern virtual bool Edit([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809385)]
		public extern virtual bool Delete([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[DispId(1610809386)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809387)]
		public extern virtual bool Find([MarshalAs(UnmanagedType.Interface)][In] Database DB, [In][Optional] int Options);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809388)]
		public extern virtual bool FillList([MarshalAs(UnmanagedType.Interface)][In] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);

		/// <summary>
		/// UpdateRec and AddRec accept only the SmplReq interface, matching this class.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809389)]
		public extern virtual void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] SmplReq Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809390)]
		public extern virtual void AddRec([MarshalAs(UnmanagedType.Interface)][In] SmplReq Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809391)]
		public extern virtual bool GotoRec([In] int Index);

		[DispId(1610809392)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool FirstRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809393)]
		public extern virtual bool NextRec();

		[DispId(1610809394)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public extern virtual bool PrevRec();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809395)]
		public extern virtual bool LastRec();

		// The members of the implemented interfaces that this class did not declare.
		public virtual extern string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		/// <summary>
		/// Most data properties in this class come in pairs: a value such as Abbr and a
		/// SQLFlagConstants companion named with a Flag suffix, the type that InitializeFlags also
		/// takes; Buffer and CountRec have no companion.
		/// </summary>
		public virtual extern SQLFlagConstants AbbrFlag { get; set; }
		public virtual extern string App { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		public virtual extern SQLFlagConstants AppFlag { get; set; }
		/// <summary>
		/// Buffer carries an explicit DispId, 1745027106, unlike most properties in this class.
		/// </summary>
		[DispId(1745027106)]
		public virtual extern int Buffer { get; set; }
		public virtual extern string Cfg { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		public virtual extern SQLFlagConstants CfgFlag { get; set; }
		/// <summary>
		/// Read-only; the getter returns a VARIANT converted to object, so callers must cast or
		/// test the runtime type of the result.
		/// </summary>
		[DispId(1745027072)]
		public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
		/// <summary>
		/// DateTime properties marshal as COM DATE values, a floating-point day count, so values
		/// are converted on each get and set.
		/// </summary>
		public virtual extern DateTime Crtm { get; set; }
		public virtual extern SQLFlagConstants CrtmFlag { get; set; }
		public virtual extern DateTime Edtm { get; set; }
		public virtual extern SQLFlagConstants EdtmFlag { get; set; }
		public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		public virtual extern SQLFlagConstants NameFlag { get; set; }
		public virtual extern int Ndx { get; set; }
		public virtual extern SQLFlagConstants NdxFlag { get; set; }
		public virtual extern int Owner { get; set; }
		public virtual extern SQLFlagConstants OwnerFlag { get; set; }
		/// <summary>
		/// The five Smpl_ properties, Init, Max, Min, Size and Tar, are plain ints, each with its
		/// own Flag companion.
		/// </summary>
		public virtual extern int Smpl_Init { get; set; }
		public virtual extern SQLFlagConstants Smpl_InitFlag { get; set; }
		public virtual extern int Smpl_Max { get; set; }
		public virtual extern SQLFlagConstants Smpl_MaxFlag { get; set; }
		public virtual extern int Smpl_Min { get; set; }
		public virtual extern SQLFlagConstants Smpl_MinFlag { get; set; }
		public virtual extern int Smpl_Size { get; set; }
		public virtual extern SQLFlagConstants Smpl_SizeFlag { get; set; }
		public virtual extern int Smpl_Tar { get; set; }
		public virtual extern SQLFlagConstants Smpl_TarFlag { get; set; }
		/// <summary>
		/// Sreq and SreqFlag carry explicit DispIds 1745027104 and 1745027105, one apart, for
		/// late-bound access.
		/// </summary>
		[DispId(1745027104)]
		public virtual extern int Sreq { get; set; }
		[DispId(1745027105)]
		public virtual extern SQLFlagConstants SreqFlag { get; set; }
		public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		public virtual extern SQLFlagConstants TextFlag { get; set; }
		/// <summary>
		/// Trtm uses DispId 1745027128 and TrtmFlag uses 1745027129, again one apart.
		/// </summary>
		[DispId(1745027128)]
		public virtual extern DateTime Trtm { get; set; }
		[DispId(1745027129)]
		public virtual extern SQLFlagConstants TrtmFlag { get; set; }
		/// <summary>
		/// User and UserFlag close the value/flag pairs; like Owner, User is an int.
		/// </summary>
		public virtual extern int User { get; set; }
		public virtual extern SQLFlagConstants UserFlag { get; set; }
	}
}
