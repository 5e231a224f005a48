/*
 * Declares the COM interface of an AccLinkV object, which offers setup, Find, FillList, record
 * copying and navigation, but no Add, Edit or Delete calls that write through a Database. Its
 * DispIds begin at 0x60090026 for Clear, where _AccLink begins at 0x60090020, so a DispId taken
 * from one of these interfaces cannot be reused on the other.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    [ComImport]
    [TypeLibType((short)0x10D0)]
    [Guid("BF62EAE8-638E-40FE-A532-65DF3830A0EF")]
    public interface _AccLinkV
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090026)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090027)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090028)]
        bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090029)]
        bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009002A)]
        void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] AccLinkV Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009002B)]
        void AddRec([In] [MarshalAs(UnmanagedType.Interface)] AccLinkV Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009002C)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009002D)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009002E)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009002F)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090030)]
        bool LastRec();
    }
}
