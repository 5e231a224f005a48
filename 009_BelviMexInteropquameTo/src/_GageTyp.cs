/*
 * Declares the managed view of a COM dual interface so .NET code can call an unmanaged object's
 * record operations. Those operations are clearing, flag setup, adding, editing, deleting and
 * finding against a Database, filling a list, and moving between records. Each call goes through
 * the runtime's COM interop, with Database and GageTyp passed as interface pointers. Dispatch ids
 * run consecutively from 0x60030018 for Clear to 0x60030027 for LastRec, one per member, 16 in
 * all.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo {
    /// <summary>
    /// The Guid is the interface identifier the runtime asks for when casting a COM object to this
    /// type. It and the member order must match the type library, since early-bound calls use
    /// vtable slots in declaration order.
    /// </summary>
    [Guid("50A72B74-6014-4DB9-ABAD-E6576358D515")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    public interface _GageTyp {
        
        [DispId(0x60030018)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();

        [DispId(0x60030019)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Options is marked optional, so a C# caller may omit it and the enum's zero value is
        /// passed. The bool is the method's retval, and a failing HRESULT is thrown as an exception
        /// instead of coming back as false.
        /// </summary>
        [DispId(0x6003001A)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(0x6003001B)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(0x6003001C)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(0x6003001D)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(0x6003001E)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(0x6003001F)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

        /// <summary>
        /// ListToFill is marshaled as IDispatch, so the object passed must expose a dispatch
        /// interface.
        /// </summary>
        [DispId(0x60030020)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);

        [DispId(0x60030021)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] GageTyp Value);

        [DispId(0x60030022)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([MarshalAs(UnmanagedType.Interface)][In] GageTyp Value);

        [DispId(0x60030023)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In] int Index);

        [DispId(0x60030024)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();

        [DispId(0x60030025)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();

        [DispId(0x60030026)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();

        [DispId(0x60030027)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
}
