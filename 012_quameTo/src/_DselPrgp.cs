/*
 * Declares a COM interface in managed form so that calls reach a native object through interop.
 * The ComImport attribute and the bodiless InternalCall members leave all work to the implementing
 * object. Its members and dispatch IDs match _DselPrcs one for one; the only difference is that
 * the record copy calls take a DselPrgp.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The GUID is the identity COM checks on QueryInterface. Casting an object that lacks this
    /// interface to it throws InvalidCastException.
    /// </summary>
    [TypeLibType((short) 0x10d0), Guid("BD7E87AF-E6F8-4BC2-86FD-F356E88C8089"), ComImport]
    public interface _DselPrgp
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030014)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Because PreserveSig is not set, a failing HRESULT from the native side is raised as an
        /// exception. The bool comes back as the hidden retval and is marshaled as VARIANT_BOOL by
        /// default.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill crosses to the native side as an IDispatch pointer. A managed object passed
        /// here is wrapped in a COM callable wrapper.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] DselPrgp Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] DselPrgp Value);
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
