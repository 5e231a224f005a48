/*
 * Declares the COM interface for an AccLog object with sixteen calls: two setup calls, seven
 * Database calls returning bool, UpdateRec and AddRec taking another AccLog, and five navigation
 * calls. Members map to vtable slots in declaration order and to DispIds 0x60090016 through
 * 0x60090025 in that same order. The two orderings must stay in step when members are added.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    [ComImport]
    [Guid("B988BFB1-AF3D-4665-8F7A-7C4D27281317")]
    [TypeLibType((short)0x10D0)]
    public interface _AccLog
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090016)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090017)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090018)]
        bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);
        /// <summary>
        /// AddBuffer has the same signature as Add, including the optional DatabaseAddConstants,
        /// which arrives as 0 when a C# caller leaves it out.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090019)]
        bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009001A)]
        bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009001B)]
        bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009001C)]
        bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Find's Options is a plain int rather than an enum; like the other optional parameters,
        /// it becomes 0 when omitted.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009001D)]
        bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009001E)]
        bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009001F)]
        void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] AccLog Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090020)]
        void AddRec([In] [MarshalAs(UnmanagedType.Interface)] AccLog Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090021)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090022)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090023)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090024)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090025)]
        bool LastRec();
    }
}
