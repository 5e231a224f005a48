/*
 * Exposes a native COM object to .NET through a ComImport interface whose bodiless InternalCall
 * members forward every call through interop. It sits in the quameTo namespace rather than
 * BelviMex.Interop.quameTo, which makes no difference to COM because binding goes by GUID and slot
 * order. Members cover clearing, flag setup, the Database-based add, edit, delete, find and fill
 * calls, record copies from a DselPrut, and positional moves.
 */
namespace quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [TypeLibType((short) 0x10d0), ComImport, Guid("320C95A7-EAE5-466C-A70C-4EED6B41EA86")]
    public interface _DselPrut
    {
        /// <summary>
        /// Declaration order defines the vtable slots, and the DispIds step from 0x60030014 to
        /// 0x60030023. Changing the order breaks vtable calls, even though IDispatch callers bind
        /// by ID.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030014)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);
        /// <summary>
        /// Options here is a plain int, unlike the DatabaseAddConstants enum on Add and AddBuffer,
        /// so any integer is accepted at compile time.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface), In] DselPrut Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] DselPrut Value);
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
