/*
 * Describes an existing COM interface to the runtime, which builds the callable wrapper from these
 * declarations. Each method is a forwarded slot. Parameters of type Database travel as interface
 * pointers, and FillList's list travels as an IDispatch pointer. The DispId on each member is the
 * number that late-bound callers use to invoke it.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
#pragma warning disable 108

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// No InterfaceType attribute is given, so the runtime treats the interface as dual. Inserting,
    /// removing or reordering a method shifts every later vtable slot, and calls then reach the
    /// wrong native method.
    /// </summary>
    [ComImport,
        Guid("60D64B60-710D-4BCA-A4B0-160EF0185DAD"),
        TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _DselPtgp
    {
        [DispId(0x60030014)]
        void Clear();
        [DispId(0x60030015)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options carries the Optional metadata flag, so callers that honour that flag may leave
        /// it out.
        /// </summary>
        [DispId(0x60030016)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, Optional] DatabaseAddConstants Options);
        [DispId(0x60030017)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, Optional] DatabaseAddConstants Options);
        [DispId(0x60030018)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60030019)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001A)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001B)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, Optional] int Options);
        /// <summary>
        /// ListToFill is marshaled as IDispatch, so the object passed in must expose a dispatch
        /// interface to COM.
        /// </summary>
        [DispId(0x6003001C)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB,
            [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [DispId(0x6003001D)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] DselPtgp Value);
        [DispId(0x6003001E)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] DselPtgp Value);
        [DispId(0x6003001F)]
        bool GotoRec([In] int Index);
        [DispId(0x60030020)]
        bool FirstRec();
        [DispId(0x60030021)]
        bool NextRec();
        [DispId(0x60030022)]
        bool PrevRec();
        [DispId(0x60030023)]
        bool LastRec();
    }
}
