/*
 * Declares how .NET calls a record object of the quameTo COM component: a hidden dual interface
 * whose members have no managed bodies, because the runtime forwards each call to the COM object.
 * A caller sets field values with their SQLFlagConstants flags and then hands a Database to the
 * methods that take one, each of which returns a bool. UpdateRec and AddRec pass whole SmplReqCoPs
 * records instead.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// Same layout and DispId numbering as _SmplReqCoPr. The distinct Guid is what QueryInterface
    /// uses to tell the two apart, so it must not change.
    /// </summary>
    [ComImport]
    [Guid("FC584390-8E3F-400E-BAA1-27192F060209")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _SmplReqCoPs
    {
        /// <summary>
        /// With no InterfaceType attribute the interface is dual, so its vtable holds IDispatch's
        /// seven slots and then these members in declaration order: Clear at slot 7,
        /// InitializeFlags at 8, and so on. Moving or inserting a member shifts every later slot
        /// out of line with the server.
        /// </summary>
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void Clear();
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// [Optional] gives no default value here, so a C# caller that omits Options passes the
        /// enum's zero value. The DispIds rise by one per method from Clear to LastRec.
        /// </summary>
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Options is a plain int here, not DatabaseAddConstants. DatabaseStandIn's MyEmplInf shows
        /// the calling pattern: set a field and its Flag to SQLFlagConstants.WhereEqual, call Find
        /// with the Database and 0, and keep the record only when Find returns true.
        /// </summary>
        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Takes only SmplReqCoPs records. The interface parameter is marshaled as a pointer to
        /// that record's default interface.
        /// </summary>
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqCoPs Value);
        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void AddRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqCoPs Value);
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool GotoRec([In] int Index);
        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool FirstRec();
        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool NextRec();
        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool PrevRec();
        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Buffer { get; set; }
        int Cmp { get; set; }
        int Coac { get; set; }
        SQLFlagConstants CoacFlag { get; set; }
        int Ndx { get; set; }
        int State { get; set; }
        /// <summary>
        /// IndexerName("Count") gives this indexer the COM property name Count, which C# reads as
        /// record[db]. UnmanagedType.Struct on the getter's return means the component hands back a
        /// VARIANT, which arrives as an object.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
        object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
    }
}
