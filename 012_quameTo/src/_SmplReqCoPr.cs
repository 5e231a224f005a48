/*
 * Declares a dual COM interface over a second record type of the quameTo component with the same
 * shape as the first. It has Database-taking calls that add, edit, delete, find and list,
 * bool-returning positioning calls, and properties for its integer fields and one SQL flag. Calls
 * have no managed body and go through the wrapper to the COM object, so declaration order decides
 * which vtable slot each member uses.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// With FDual and no InterfaceType attribute, ComIdentity's layout puts IDispatch's seven slots
    /// first, so Clear is slot 7 and LastRec slot 22. No property is a DateTime, so no slot here is
    /// replaced.
    /// </summary>
    [ComImport]
    [Guid("E7731F8A-6465-405A-9C6D-D6A830976D04")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _SmplReqCoPr
    {
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void Clear();
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// A C# call that omits the Optional Options argument sends the zero value of
        /// DatabaseAddConstants. The Database goes as its interface pointer.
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
        /// Options is an optional int, so leaving it out in C# sends zero.
        /// </summary>
        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);
        /// <summary>
        /// ListToFill is passed as an IDispatch pointer, letting any object with a dispatch
        /// interface be filled late-bound.
        /// </summary>
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// The record given to UpdateRec or AddRec crosses as an interface pointer of the same
        /// class.
        /// </summary>
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqCoPr Value);
        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void AddRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqCoPr Value);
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
        /// <summary>
        /// Properties take slots after LastRec, a get then a set each, in the order written. Buffer
        /// takes 23 and 24, Cmp 25 and 26, and so on to Prcs at 33 and 34, so inserting one moves
        /// all later slots.
        /// </summary>
        int Cmp { get; set; }
        int Coac { get; set; }
        SQLFlagConstants CoacFlag { get; set; }
        int Ndx { get; set; }
        int Prcs { get; set; }
        /// <summary>
        /// Reached in C# as this[db] and by COM callers as Count with a Database argument. It is
        /// read-only and returns a VARIANT that arrives as an object.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
        object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
    }
}
