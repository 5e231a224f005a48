/*
 * Declares the COM interface for an AnalysisInf object with the same sixteen calls as _AlrRule,
 * numbered from 0x6009001A to 0x60090029, with UpdateRec and AddRec taking an AnalysisInf. Clear
 * and InitializeFlags take no Database. The Database calls and the navigation calls from GotoRec
 * to LastRec all return bool. Any change to member order moves both the vtable slot and the DispId
 * pairing.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    [Guid("AA6B44F9-8F9C-4009-88A2-F3ECCF240658")]
    [TypeLibType((short)0x10D0)]
    [ComImport]
    public interface _AnalysisInf
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009001A)]
        void Clear();
        /// <summary>
        /// Here and on the last three methods, DispId is written before MethodImpl; attribute order
        /// has no effect on binding.
        /// </summary>
        [DispId(0x6009001B)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options is [Optional] with no default value, so Add(db) from C# sends 0 for it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009001C)]
        bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009001D)]
        bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009001E)]
        bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009001F)]
        bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090020)]
        bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090021)]
        bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090022)]
        bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090023)]
        void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] AnalysisInf Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090024)]
        void AddRec([In] [MarshalAs(UnmanagedType.Interface)] AnalysisInf Value);
        /// <summary>
        /// GotoRec takes its index as a 32-bit int passed by value, unlike the four argument-free
        /// navigation calls after it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090025)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090026)]
        bool FirstRec();
        [DispId(0x60090027)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        [DispId(0x60090028)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        [DispId(0x60090029)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
}
