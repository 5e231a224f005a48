/*
 * Declares a COM dual interface for GrrExt records that, unlike its sibling interfaces, has no
 * Add, Edit or Delete members. It offers only clearing, SQL flag setup, finding and list filling
 * against a Database, and record navigation. Calls go through COM interop to the unmanaged object.
 * Its 11 dispatch ids run from 0x60030036 to 0x60030040.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo {
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    [Guid("4627551E-E0FA-436D-A6A2-0D3ABB989B9A")]
    public interface _GrrExt {
        
        [DispId(0x60030036)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();

        [DispId(0x60030037)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Options is an optional int, and when it is omitted from C#, 0 is passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030038)]
        bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030039)]
        bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003003A)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] GrrExt Value);

        [DispId(0x6003003B)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([MarshalAs(UnmanagedType.Interface)][In] GrrExt Value);

        /// <summary>
        /// GotoRec, FirstRec, NextRec, PrevRec and LastRec return the object's bool result, and a
        /// failing HRESULT is raised as an exception instead.
        /// </summary>
        [DispId(0x6003003C)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In] int Index);

        [DispId(0x6003003D)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();

        [DispId(0x6003003E)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();

        [DispId(0x6003003F)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();

        [DispId(0x60030040)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
}
