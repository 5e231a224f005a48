/*
 * Declares a dual COM interface over one record of the quameTo component. Calls that take a
 * Database add, edit, delete, find and list records. The positioning calls return a bool, and the
 * properties carry the record's integer fields and a SQL flag. No member has a managed body, so
 * each call goes through the runtime callable wrapper to the COM object, and the declaration order
 * fixes the vtable slots.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    [ComImport]
    [Guid("0226DB8D-FB50-4583-8598-6CC35AEF5855")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _SmplReqActSr
    {
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void Clear();
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options is marked Optional with no default, so a C# caller that leaves it out passes the
        /// zero value of DatabaseAddConstants. DB crosses as an interface pointer.
        /// </summary>
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);
        /// <summary>
        /// ListToFill crosses as an IDispatch pointer, so any object with a dispatch interface can
        /// be passed and the component reaches it late-bound.
        /// </summary>
        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take another record of the same class, passed as an interface
        /// pointer.
        /// </summary>
        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqActSr Value);
        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void AddRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqActSr Value);
        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool GotoRec([In] int Index);
        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool FirstRec();
        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool NextRec();
        [DispId(1610809386)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool PrevRec();
        [DispId(1610809387)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Buffer { get; set; }
        /// <summary>
        /// By the same layout, each property adds a get slot and then a set slot after LastRec, in
        /// the order written. Buffer takes 23 and 24, and Coac takes 25 and 26. Moving or inserting
        /// a property shifts every later slot.
        /// </summary>
        int Coac { get; set; }
        SQLFlagConstants CoacFlag { get; set; }
        int Ndx { get; set; }
        int Opt { get; set; }
        int Part { get; set; }
        int Prcs { get; set; }
        int Sreq { get; set; }
        int Wkst { get; set; }
        /// <summary>
        /// C# code reads this as this[db], while IndexerName makes COM and VB callers see it as
        /// Count taking a Database. The result comes back as a VARIANT, so callers get an object to
        /// convert, and there is no setter.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
        object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
    }
}
