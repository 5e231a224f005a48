/*
 * Declares, for managed callers, a COM dual interface over an unmanaged object that manages GrrDat
 * records against a Database. Its members reset, set SQL flags, add, edit, delete, find, fill a
 * list and step through records. Every member is an InternalCall stub with no managed body, so its
 * behaviour comes entirely from the COM object. The 16 dispatch ids run consecutively from
 * 0x60030016 to 0x60030025.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo {
    /// <summary>
    /// The Guid identifies this interface to QueryInterface, and casting a COM object that doesn't
    /// implement it fails with an InvalidCastException.
    /// </summary>
    [Guid("6CB4F6B5-A59E-42AD-9C5C-B1D99E5F440E")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    public interface _GrrDat {
        
        [DispId(0x60030016)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();

        [DispId(0x60030017)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In] SQLFlagConstants Value);

        [DispId(0x60030018)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        /// <summary>
        /// An omitted Options passes the enum's zero value. A failing HRESULT becomes an exception,
        /// so a false return is a result the object reported rather than an error signal.
        /// </summary>
        [DispId(0x60030019)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(0x6003001A)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(0x6003001B)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(0x6003001C)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001D)]
        bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

        /// <summary>
        /// ListToFill must be a dispatchable object, since it is marshaled as IDispatch rather than
        /// as a typed interface.
        /// </summary>
        [DispId(0x6003001E)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);

        [DispId(0x6003001F)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] GrrDat Value);

        [DispId(0x60030020)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([MarshalAs(UnmanagedType.Interface)][In] GrrDat Value);

        [DispId(0x60030021)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In] int Index);

        [DispId(0x60030022)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();

        [DispId(0x60030023)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();

        [DispId(0x60030024)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();

        [DispId(0x60030025)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
}
