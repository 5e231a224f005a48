/*
 * Declares a COM dual interface that managed code uses to drive a native AnalysisOpt record
 * object. Its operations cover reset and flag setup, add, edit, delete, find and list fill against
 * a Database, copying from another AnalysisOpt, and moving a record cursor. No member has a
 * managed body. The runtime forwards each InternalCall member to the native object, by vtable slot
 * for early-bound calls and by DispId for late-bound ones. Most methods report their outcome as a
 * bool.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// Interface AnalysisOpt
    /// </summary>
    [ComImport, Guid("00860E88-B740-4C85-BE15-102270A46249"), TypeLibType((short)4304)]
    public interface _AnalysisOpt
    {
        /// <summary>
        /// The ids match _AlrRule, 0x60030018 to 0x60030027, while the Guid and the record type
        /// used in UpdateRec and AddRec differ.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        void InitializeFlags([In] quameTo.SQLFlagConstants Value);
        /// <summary>
        /// Options carries OptionalAttribute, which marks it optional in the interface metadata.
        /// Its type is DatabaseAddConstants, the same enum AddBuffer takes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In, Optional] quameTo.DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In, Optional] quameTo.DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        /// <summary>
        /// Find takes Options as a plain int rather than an enum, so managed code checks no value
        /// range before it reaches the component.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill is an object marshalled as IDispatch, so it must be a COM-visible object that
        /// exposes that interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] quameTo.AnalysisOpt Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] quameTo.AnalysisOpt Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030026)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030027)]
        bool LastRec();
    }
}
