/*
 * Gives .NET code a typed handle on a COM object. No member has a body: through the ComImport and
 * InternalCall markings, COM interop forwards each call to the native object behind this
 * interface. Most members take a Database, the record copy calls take a DselPrcs, and the index
 * and step movement calls return a bool.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// COM matches this interface by its GUID, not by its .NET name, so the GUID must equal the
    /// native definition. The 0x10d0 flags mark it hidden, dual, nonextensible and dispatchable, so
    /// both vtable and IDispatch binding work.
    /// </summary>
    [Guid("BCB6A548-16FD-45A7-A815-CB12238CF104"), TypeLibType((short) 0x10d0), ComImport]
    public interface _DselPrcs
    {
        /// <summary>
        /// Members map to vtable slots in declaration order, and their DispIds climb by one from
        /// 0x60030014. Reordering or inserting members would send calls to the wrong native method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030014)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// No PreserveSig is applied, so a failing HRESULT surfaces as an exception. The bool is
        /// the hidden retval, marshaled by default as VARIANT_BOOL.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] DselPrcs Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] DselPrcs Value);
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
}
