/*
 * Gives managed code a typed view of a COM dual interface. None of its members has a body, so the
 * runtime forwards each call to the COM object behind it: by vtable slot when bound early, or by
 * DispId through IDispatch when bound late. Most members take a Database interface pointer, the
 * two record methods take a GageRef, and every method returns either nothing or a bool.
 */
namespace quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport with this Guid makes the runtime query the COM object for exactly this interface
    /// when an object is cast to it, so the Guid must match the server's type library. Member order
    /// fixes the vtable slots, so reordering members breaks early-bound calls.
    /// </summary>
    [ComImport, Guid("1E3C5A2E-697A-4E11-8014-4375A38F867B"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _GageRef
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options is marked Optional, so a C# caller may leave it out, and then the default value
        /// of the enum type is passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] GageRef Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        void AddRec([MarshalAs(UnmanagedType.Interface), In] GageRef Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        bool LastRec();
    }
}
