using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo
{
    /// <summary>
    /// Declaration order here is the vtable order of the COM interface, because a ComImport
    /// interface is called by slot position. Reordering, inserting or removing members shifts every
    /// later slot and sends calls to the wrong native method, even though the DispIds stay correct.
    /// </summary>
    [ComImport]
    [Guid("50275255-AEA3-44EC-86AA-73CB395D9E7B")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _RfcCode {
        /// <summary>
        /// Each DispId must match the type library of the native component. Late-bound callers
        /// resolve members by these numbers, so an ID copied from a sibling interface would invoke
        /// a different member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options is optional, so an omitted argument reaches the component as the enum's default
        /// value, which is zero. The result reports success as a bool rather than as an exception.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        /// <summary>
        /// AddBuffer has the same signature and the same optional Options as Add, but it has its
        /// own DispId and vtable slot, so the two cannot be merged or swapped.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill is marshaled as IDispatch, so any object passed must expose IDispatch. A
        /// plain managed object without COM visibility cannot be passed this way.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take the coclass type RfcCode, not this _RfcCode interface. The
        /// argument must be an object the interop layer can marshal as that coclass's default
        /// interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] RfcCode Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] RfcCode Value);
        /// <summary>
        /// Index is passed by value as a 32-bit integer. The shown code does not say whether it is
        /// zero- or one-based, and the result reports whether the move succeeded.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        bool LastRec();
    }

    /// <summary>
    /// This interface has the same member list as _RfcCode, but its DispIds start at a different
    /// base (Clear is 1610809362). The numbers are per interface, so they must never be copied from
    /// one interface to another.
    /// </summary>
    [ComImport]
    [Guid("61619B42-A654-4D1E-8FE6-69CE8FBC2292")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _RfcInf {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809362)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809363)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809364)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] RfcInf Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] RfcInf Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        bool LastRec();
    }

    /// <summary>
    /// Same member set as _RfcCode with DispIds starting at 1610809372. Both the order and the IDs
    /// must follow this interface's own type library.
    /// </summary>
    [ComImport]
    [Guid("41C456AE-F672-4762-9966-5DB7C2C71A55")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _RuleDef {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] RuleDef Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] RuleDef Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809386)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809387)]
        bool LastRec();
    }

    /// <summary>
    /// Unlike the record interfaces, this one exposes three integer properties and a single Find.
    /// Its IDs in the 1745027073–1745027075 range belong to properties, while Find uses the method
    /// range.
    /// </summary>
    [ComImport]
    [Guid("A247AE04-E972-4ECA-A8C5-B970C8A29A6D")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _SPCMailRecipient {
        /// <summary>
        /// A property is split into a SpecialName set_/get_ pair that shares one DispId, here
        /// 1745027075 for PartID. The setter comes before the getter because that is the slot
        /// order, and both must keep the same ID or property access through IDispatch breaks.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027075)]
        void set_PartID([In, Out] ref int p0);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027075)]
        int get_PartID();
        /// <summary>
        /// The properties are declared in descending DispId order: PartID is 1745027075, ProcessID
        /// 1745027074, TestID 1745027073. This follows the vtable, so sorting them by ID would
        /// misalign the slots.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027074)]
        void set_ProcessID([In, Out] ref int p0);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027074)]
        int get_ProcessID();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027073)]
        void set_TestID([In, Out] ref int p0);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027073)]
        int get_TestID();
        /// <summary>
        /// The parameter is named Database here, unlike DB on the other interfaces. Only the type
        /// and position matter to COM, but named-argument callers see this name. This Find takes no
        /// Options argument.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809348)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database Database);
    }

    /// <summary>
    /// Same record member set, with DispIds starting at 1610809374. The security data records
    /// follow the same add, edit, find and browse contract as the other record types.
    /// </summary>
    [ComImport]
    [Guid("634255EB-B338-48D9-A31B-89026D9A5C9A")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _SecuInf {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SecuInf Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] SecuInf Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809386)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809387)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809388)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809389)]
        bool LastRec();
    }

    /// <summary>
    /// Same record member set, with DispIds starting at 1610809376 and running to 1610809391. Each
    /// interface's Guid identifies the native interface, so the Guid and the member layout must
    /// change together or not at all.
    /// </summary>
    [ComImport]
    [Guid("2F621666-ECF2-4E95-81A4-95BEC5854757")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _SecuXtr {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// This overload takes the SecuXtr coclass and must stay distinct from the SecuInf
        /// UpdateRec. Only the parameter type and the DispId tell the two apart.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SecuXtr Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809386)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] SecuXtr Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809387)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809388)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809389)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809390)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809391)]
        bool LastRec();
    }
}
