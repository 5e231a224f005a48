/*
 * Maps a COM dual interface onto a managed interface so that C# code can call the COM object
 * directly, with the runtime marshaling the arguments and returning the server's result. Its
 * members match those of the neighbouring underscore interfaces in name and order. GrrDat is the
 * type passed to UpdateRec and AddRec, and the DispIds start at 0x60030016 and rise by one per
 * member.
 */
namespace quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid is the interface id the runtime asks for when an object is cast to this type, so a
    /// Guid the server does not implement makes the cast fail.
    /// </summary>
    [Guid("6CB4F6B5-A59E-42AD-9C5C-B1D99E5F440E"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), ComImport]
    public interface _GrrDat
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Add and AddBuffer share the same parameters, and in both of them Options is Optional, so
        /// a caller may pass just DB and get the enum's default value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface), In] GrrDat Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] GrrDat Value);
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
