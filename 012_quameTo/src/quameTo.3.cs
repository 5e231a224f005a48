/*
 * Declares five COM interfaces through which managed code drives existing COM objects, all with
 * the same member set: clearing and flag setup, Database-bound add, edit, delete, find and
 * list-filling calls, record copy calls, and index or step calls that return a bool. None has a
 * managed implementation: a COM object is cast to one, the runtime queries it for that Guid, and
 * each call crosses into that object. A call reaches the COM side through its vtable slot, or
 * through its DispId when late-bound, so both the declaration order and the ids must keep matching
 * the type library.
 */
namespace BelviMex.Interop.quameTo
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// _DselJbgp is dual and non-extensible, so it is reachable through its vtable and through
    /// IDispatch, but only the members described here can be dispatched. Its DispIds run from
    /// 1610809364 to 1610809379 in declaration order, the same numbering used by _DselJob, _DselLot
    /// and _DselPart.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("2A4743EA-C340-4F82-980C-3BE3167F8203")]
    public interface _DselJbgp
    {
        
        /// <summary>
        /// No InterfaceType attribute is given, so the interface is treated as dual and Clear takes
        /// the first slot after the IDispatch methods; moving or inserting a member above it shifts
        /// every later slot, and calls would land on the wrong COM method.
        /// </summary>
        [DispId(1610809364)]
        void Clear();
        
        [DispId(1610809365)]
        void InitializeFlags([In] SQLFlagConstants Value);
        
        /// <summary>
        /// Options is marked Optional with no default, so a C# caller that omits it passes the
        /// enum's default, zero. The bool comes back as a VARIANT_BOOL, and a failing HRESULT from
        /// the COM side is thrown as an exception rather than returned as false.
        /// </summary>
        [DispId(1610809366)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        
        [DispId(1610809367)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        
        [DispId(1610809368)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809369)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809370)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809371)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        
        /// <summary>
        /// ListToFill is marshaled as an IDispatch pointer, so the object passed must be a COM
        /// object or one the runtime can expose through IDispatch; Database, here as in every
        /// method, travels as an interface pointer.
        /// </summary>
        [DispId(1610809372)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// UpdateRec and AddRec take another DselJbgp object as their source instead of a Database;
        /// like the other void methods, they can report failure only as an exception.
        /// </summary>
        [DispId(1610809373)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] DselJbgp Value);
        
        [DispId(1610809374)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] DselJbgp Value);
        
        /// <summary>
        /// The index is a plain 32-bit int with no check on the managed side; any bounds rule, and
        /// what true or false means, is decided by the COM object.
        /// </summary>
        [DispId(1610809375)]
        bool GotoRec([In] int Index);
        
        /// <summary>
        /// The four step calls take no arguments and return a bool marshaled the same way, leaving
        /// all position rules to the COM object.
        /// </summary>
        [DispId(1610809376)]
        bool FirstRec();
        
        [DispId(1610809377)]
        bool NextRec();
        
        [DispId(1610809378)]
        bool PrevRec();
        
        [DispId(1610809379)]
        bool LastRec();
    }

    /// <summary>
    /// _DselJob matches _DselJbgp member for member and id for id; only its Guid and the record
    /// type taken by UpdateRec and AddRec differ.
    /// </summary>
    [ComImport, Guid("1C54E308-4B38-4E24-97F6-287874CDB742"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _DselJob
    {
        
        [DispId(1610809364)]
        void Clear();
        
        [DispId(1610809365)]
        void InitializeFlags([In] SQLFlagConstants Value);
        
        [DispId(1610809366)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        
        [DispId(1610809367)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        
        [DispId(1610809368)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809369)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809370)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809371)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        
        [DispId(1610809372)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Because these take a DselJob, passing a record object belonging to a sibling interface
        /// does not compile, even though the rest of the signature is shared.
        /// </summary>
        [DispId(1610809373)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] DselJob Value);
        
        [DispId(1610809374)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] DselJob Value);
        
        [DispId(1610809375)]
        bool GotoRec([In] int Index);
        
        [DispId(1610809376)]
        bool FirstRec();
        
        [DispId(1610809377)]
        bool NextRec();
        
        [DispId(1610809378)]
        bool PrevRec();
        
        [DispId(1610809379)]
        bool LastRec();
    }

    /// <summary>
    /// _DselLot follows the same layout and ids, with its own Guid and DselLot as the record type.
    /// </summary>
    [ComImport, Guid("EB3B7AB9-87C8-4867-8F7F-A5E0D4D3AD0A"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _DselLot
    {
        
        [DispId(1610809364)]
        void Clear();
        
        [DispId(1610809365)]
        void InitializeFlags([In] SQLFlagConstants Value);
        
        [DispId(1610809366)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        
        [DispId(1610809367)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        
        [DispId(1610809368)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809369)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809370)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809371)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        
        [DispId(1610809372)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        [DispId(1610809373)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] DselLot Value);
        
        [DispId(1610809374)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] DselLot Value);
        
        [DispId(1610809375)]
        bool GotoRec([In] int Index);
        
        [DispId(1610809376)]
        bool FirstRec();
        
        [DispId(1610809377)]
        bool NextRec();
        
        [DispId(1610809378)]
        bool PrevRec();
        
        [DispId(1610809379)]
        bool LastRec();
    }

    /// <summary>
    /// _DselOpt keeps the same member order but numbers its DispIds four higher, from 1610809368 to
    /// 1610809383. A late-bound caller that reused ids from a sibling would invoke the wrong
    /// member: id 1610809368 is Clear here but Edit on _DselPart.
    /// </summary>
    [ComImport, Guid("E3561256-2AC2-48A1-A0D2-A9BB17A58B81"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _DselOpt
    {
        
        [DispId(1610809368)]
        void Clear();
        
        [DispId(1610809369)]
        void InitializeFlags([In] SQLFlagConstants Value);
        
        [DispId(1610809370)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        
        [DispId(1610809371)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        
        [DispId(1610809372)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809373)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809374)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809375)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        
        [DispId(1610809376)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// UpdateRec has id 1610809377 here, the id NextRec carries on the other four interfaces.
        /// </summary>
        [DispId(1610809377)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] DselOpt Value);
        
        [DispId(1610809378)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] DselOpt Value);
        
        [DispId(1610809379)]
        bool GotoRec([In] int Index);
        
        [DispId(1610809380)]
        bool FirstRec();
        
        [DispId(1610809381)]
        bool NextRec();
        
        [DispId(1610809382)]
        bool PrevRec();
        
        /// <summary>
        /// LastRec closes this interface at 1610809383, the highest id in the file.
        /// </summary>
        [DispId(1610809383)]
        bool LastRec();
    }

    /// <summary>
    /// _DselPart uses the shared layout and the 1610809364 numbering, with its own Guid and
    /// DselPart as the record type.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("248F0B8F-5ED4-4128-97CF-48590F8D6177")]
    public interface _DselPart
    {
        
        [DispId(1610809364)]
        void Clear();
        
        [DispId(1610809365)]
        void InitializeFlags([In] SQLFlagConstants Value);
        
        [DispId(1610809366)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        
        [DispId(1610809367)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        
        [DispId(1610809368)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809369)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809370)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809371)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        
        [DispId(1610809372)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// The source record must be a DselPart; the COM object receives it as an interface
        /// pointer.
        /// </summary>
        [DispId(1610809373)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] DselPart Value);
        
        [DispId(1610809374)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] DselPart Value);
        
        [DispId(1610809375)]
        bool GotoRec([In] int Index);
        
        [DispId(1610809376)]
        bool FirstRec();
        
        [DispId(1610809377)]
        bool NextRec();
        
        [DispId(1610809378)]
        bool PrevRec();
        
        /// <summary>
        /// LastRec is the final declared slot, so members declared after it leave every existing
        /// vtable slot and DispId in place.
        /// </summary>
        [DispId(1610809379)]
        bool LastRec();
    }
}
