/*
 * Declares the managed side of a COM interface so that .NET code can drive a native object.
 * ComImport and InternalCall leave every member without a body, and interop forwards each call to
 * the implementing object. Its layout repeats the other shown _Dsel interfaces, taking a DselShft
 * in UpdateRec and AddRec.
 */
namespace quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// This GUID is what COM checks on QueryInterface, so casting an object that lacks this
    /// interface to it throws InvalidCastException.
    /// </summary>
    [TypeLibType((short) 0x10d0), ComImport, Guid("EAAA853E-769B-4A73-A18B-48E5093AAC9F")]
    public interface _DselShft
    {
        /// <summary>
        /// Slots follow declaration order, and the DispIds rise by one per member up to 0x60030023,
        /// so members must stay in this order for vtable calls to land correctly.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030014)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill goes out as an IDispatch pointer. A failing HRESULT from any member surfaces
        /// as an exception because PreserveSig is absent.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] DselShft Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] DselShft Value);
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
