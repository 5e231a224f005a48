/*
 * Declares five COM interfaces through which managed code calls objects of an external COM type
 * library via runtime-callable wrappers. Each interface has its own IID and the same sixteen
 * methods in the same order. They differ only in the parameter type of UpdateRec and AddRec and in
 * their DispId numbers. No InterfaceType is set, so each interface is dual: calls bind either by
 * vtable slot, which follows declaration order, or by DispId through IDispatch. The methods have
 * no managed body, and the runtime forwards every call to the COM object.
 */
namespace quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid is the IID the runtime asks the COM object for when a reference is cast to this
    /// interface, so it must match the type library value exactly. TypeLibType carries the type
    /// library flags for the interface. Because the interface is dual, the declaration order below
    /// fixes the vtable slots that follow IDispatch's own methods.
    /// </summary>
    [ComImport, Guid("66C09FD0-6393-410A-9FCA-93695BFFD7F5"), TypeLibType(4304)]
    public interface _SmplReqCoVal
    {
        /// <summary>
        /// DispIds here run up by one per member, from 0x60070018 for Clear to 0x60070027 for
        /// LastRec (0x60070018 + 15). Reordering, inserting or removing a member shifts the vtable
        /// slots used by early-bound calls even though each DispId still pins its late-bound call.
        /// </summary>
        [DispId(0x60070018), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        /// <summary>
        /// The SQLFlagConstants value goes across by value; [In] marshals it to the COM side only,
        /// so nothing is copied back.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070019)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// The bool is the method's retval as marshaled by COM interop. Since PreserveSig is not
        /// set, a failing HRESULT from the object surfaces as an exception, not as false. Options
        /// is marked [Optional], so a COM caller may leave it out.
        /// </summary>
        [DispId(0x6007001a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6007001b)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        /// <summary>
        /// Edit, Delete and DeleteBuffer take only the Database pointer, with no options argument,
        /// so their behaviour cannot be tuned from this side.
        /// </summary>
        [DispId(0x6007001c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6007001d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6007001e)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Unlike Add and AddBuffer, Find's Options is a plain int, not DatabaseAddConstants; it is
        /// still marked [Optional].
        /// </summary>
        [DispId(0x6007001f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        /// <summary>
        /// ListToFill is typed object but marshaled as an IDispatch pointer, so the value passed
        /// must be a COM object or a managed object that interop can expose through IDispatch.
        /// </summary>
        [DispId(0x60070020), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Takes a SmplReqCoVal passed as a COM interface pointer. The method returns nothing, so
        /// only an exception can report failure.
        /// </summary>
        [DispId(0x60070021), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqCoVal Value);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070022)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqCoVal Value);
        /// <summary>
        /// Index is a plain int passed by value; the range it accepts is enforced by the COM
        /// object, not by this declaration.
        /// </summary>
        [DispId(0x60070023), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GotoRec([In] int Index);
        /// <summary>
        /// FirstRec, NextRec, PrevRec and LastRec take no arguments and return only a bool, so any
        /// position they act on is held inside the COM object between calls.
        /// </summary>
        [DispId(0x60070024), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070025)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070026)]
        bool PrevRec();
        [DispId(0x60070027), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool LastRec();
    }

    /// <summary>
    /// Has the same member list and order as _SmplReqCoVal but its own IID, and DispIds from
    /// 0x60070016 for Clear to 0x60070025 for LastRec. Copying a member with its attributes from
    /// the other interface would send late-bound calls to the wrong DispId: Add is 0x60070018 here
    /// but 0x6007001a there.
    /// </summary>
    [ComImport, Guid("7485CE8B-4EEC-4847-B1D3-F4F76EFEAFB5"), TypeLibType(4304)]
    public interface _SmplReqCoact
    {
        [DispId(0x60070016), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        [DispId(0x60070017), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Add and AddBuffer have identical signatures and differ only in DispId (0x60070018 and
        /// 0x60070019) and vtable slot, so swapping their order silently swaps which COM method
        /// each name calls.
        /// </summary>
        [DispId(0x60070018), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070019)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6007001a)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6007001b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6007001c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6007001d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6007001e)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take a SmplReqCoact; this parameter type is the only signature
        /// difference from the other interfaces.
        /// </summary>
        [DispId(0x6007001f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqCoact Value);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070020)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqCoact Value);
        /// <summary>
        /// In this interface GotoRec is DispId 0x60070021, the thirteenth member: 0x60070016 + 12 =
        /// 0x60070021.
        /// </summary>
        [DispId(0x60070021), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070022)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070023)]
        bool NextRec();
        [DispId(0x60070024), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070025)]
        bool LastRec();
    }

    /// <summary>
    /// Third interface with the same shape. Its DispIds run from 0x6007001e for Clear to 0x6007002d
    /// for LastRec (0x6007001e + 15).
    /// </summary>
    [Guid("7E1A89DE-1922-4D1C-AF87-199C1A46B9C1"), TypeLibType(4304), ComImport]
    public interface _SmplReqDesc
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6007001e)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6007001f)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x60070020), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x60070021), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x60070022), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60070023), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070024)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Find here is 0x60070025, which is Clear's number in _SmplReqCoact. DispIds are resolved
        /// per interface, so equal numbers in different interfaces do not collide.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070025)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070026)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Takes a SmplReqDesc marshaled as an interface pointer; passing an object that does not
        /// expose that interface fails in marshaling before the COM method runs.
        /// </summary>
        [DispId(0x60070027), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqDesc Value);
        [DispId(0x60070028), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqDesc Value);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070029)]
        bool GotoRec([In] int Index);
        [DispId(0x6007002a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FirstRec();
        [DispId(0x6007002b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6007002c)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6007002d)]
        bool LastRec();
    }

    /// <summary>
    /// Fourth interface with the same members. Its DispIds start highest, at 0x6007002a for Clear,
    /// and end at 0x60070039 for LastRec.
    /// </summary>
    [Guid("719C1A93-F900-4883-85F6-0A952268F004"), ComImport, TypeLibType(4304)]
    public interface _SmplReqLog
    {
        [DispId(0x6007002a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        [DispId(0x6007002b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6007002c)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x6007002d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x6007002e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6007002f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60070030), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Find is the eighth member here: 0x6007002a + 7 = 0x60070031.
        /// </summary>
        [DispId(0x60070031), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070032)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take a SmplReqLog passed as an interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070033)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqLog Value);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070034)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqLog Value);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070035)]
        bool GotoRec([In] int Index);
        [DispId(0x60070036), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FirstRec();
        [DispId(0x60070037), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070038)]
        bool PrevRec();
        [DispId(0x60070039), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool LastRec();
    }

    /// <summary>
    /// Fifth interface with the same members. Its DispIds match _SmplReqCoact exactly, 0x60070016
    /// to 0x60070025, while its IID differs, so the Guid alone decides which interface a cast
    /// obtains.
    /// </summary>
    [Guid("37AFB296-2682-4535-8771-80535C832D4F"), TypeLibType(4304), ComImport]
    public interface _SmplReqLopt
    {
        [DispId(0x60070016), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070017)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070018)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        /// <summary>
        /// Writing the attributes as [In, Optional] instead of [Optional, In] makes no difference:
        /// attribute order has no effect on marshaling.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070019)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6007001a)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6007001b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6007001c)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6007001d)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6007001e)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Takes a SmplReqLopt passed as an interface pointer; as in every interface here,
        /// UpdateRec and AddRec return void.
        /// </summary>
        [DispId(0x6007001f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqLopt Value);
        [DispId(0x60070020), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqLopt Value);
        [DispId(0x60070021), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070022)]
        bool FirstRec();
        [DispId(0x60070023), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070024)]
        bool PrevRec();
        /// <summary>
        /// LastRec holds this interface's final vtable slot, so any member inserted above it moves
        /// LastRec and every member after the insertion point to a different slot.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60070025)]
        bool LastRec();
    }
}
