/*
 * Declares five COM interfaces, _DselArea, _DselCo, _DselDef, _DselDept and _DselDesc, through
 * which managed code calls methods on COM objects. All five declare the same fifteen methods with
 * the same DispIds, 0x60030014 through 0x60030023. They differ only in their GUIDs and in the type
 * that UpdateRec and AddRec accept, which is the matching DselArea, DselCo, DselDef, DselDept or
 * DselDesc type. No member has a managed body: the runtime forwards each call to the underlying
 * COM object, and no state is kept on the managed side. PreserveSig is not set, so a failing
 * HRESULT from the COM side is thrown as an exception instead of being returned.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid is the interface ID the runtime passes to QueryInterface when casting a COM object
    /// to this type, so it must match the registered interface exactly or the cast fails. 0x10d0
    /// combines the TypeLibTypeFlags bits for dispatchable, nonextensible, dual and hidden. With no
    /// InterfaceType attribute, the interface is bound as dual.
    /// </summary>
    [Guid("37ADAEDF-CCF6-4938-BA1A-1AD64C2D934D"), TypeLibType((short) 0x10d0)]
    [ComImport]
    public interface _DselArea
    {
        /// <summary>
        /// With vtable binding, each method's slot comes from its position in this declaration,
        /// after the IDispatch slots. Reordering, inserting or removing a member would send calls
        /// to the wrong native method even though the DispIds stayed the same.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030014)]
        void Clear();
        /// <summary>
        /// The SQLFlagConstants value crosses the boundary as its underlying integer, so the enum's
        /// numeric values must match what the COM side expects.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// DB is passed as a COM interface pointer, not marshaled as a copy. Options is marked
        /// Optional, so C# callers may leave it out.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Unlike the DatabaseAddConstants options on Add and AddBuffer, Options here is a plain
        /// int, so any integer reaches the COM side unchecked by the enum type.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill is declared as object but marshaled as an IDispatch pointer, so whatever is
        /// passed must be exposable to COM through IDispatch.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface), In] DselArea Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] DselArea Value);
        /// <summary>
        /// Index is passed by value as a 32-bit integer; the range it accepts is decided by the COM
        /// side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        bool GotoRec([In] int Index);
        /// <summary>
        /// The bool returns of this and the other navigation methods use COM interop's default bool
        /// marshaling as VARIANT_BOOL.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        bool LastRec();
    }

    /// <summary>
    /// The IID differs from _DselArea, but the slot order and DispIds are identical. DispIds only
    /// need to be unique within one interface, so the repeated values do not clash.
    /// </summary>
    [Guid("9D18F8AF-0D5C-4EE0-A05A-DC1873995E8E"), TypeLibType((short) 0x10d0)]
    [ComImport]
    public interface _DselCo
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030014)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] DselCo Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] DselCo Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        bool LastRec();
    }

    /// <summary>
    /// The layout matches the other interfaces, so any change to one member list must be mirrored
    /// here to keep slot and DispId positions consistent.
    /// </summary>
    [Guid("C2694F3B-3D33-4C38-9035-17477CA747F8"), TypeLibType((short) 0x10d0)]
    [ComImport]
    public interface _DselDef
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030014)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x60030018), MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface), In] DselDef Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] DselDef Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        bool LastRec();
    }

    /// <summary>
    /// Attributes appear in a different order on some members here, but attribute order has no
    /// effect on binding, slot position or DispId.
    /// </summary>
    [Guid("55FBAA56-5355-4918-BB9A-57BA7B7995A0"), TypeLibType((short) 0x10d0)]
    [ComImport]
    public interface _DselDept
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030014)]
        void Clear();
        [DispId(0x60030015), MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x60030018), MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001a), MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001b), MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [DispId(0x6003001c), MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        [DispId(0x6003001d), MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] DselDept Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] DselDept Value);
        [DispId(0x6003001f), MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In] int Index);
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        [DispId(0x60030021), MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        bool LastRec();
    }

    /// <summary>
    /// This is the last of the five parallel declarations, with its own IID and the same
    /// fifteen-slot layout.
    /// </summary>
    [Guid("F5B15881-9FBA-41C4-BB59-492802870E13"), TypeLibType((short) 0x10d0)]
    [ComImport]
    public interface _DselDesc
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030014)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x60030018), MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001a), MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface), In] DselDesc Value);
        [DispId(0x6003001e), MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] DselDesc Value);
        /// <summary>
        /// As in the other interfaces, GotoRec has DispId 0x6003001f and sits in the thirteenth of
        /// the fifteen method slots. Late-bound callers find it by DispId, while early-bound calls
        /// use the slot.
        /// </summary>
        [DispId(0x6003001f), MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In] int Index);
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        [DispId(0x60030021), MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        bool PrevRec();
        /// <summary>
        /// LastRec holds the final slot and DispId. Any new member declared after it would occupy
        /// the next vtable position, which only works if the COM object actually implements a
        /// method there.
        /// </summary>
        [DispId(0x60030023), MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
}
