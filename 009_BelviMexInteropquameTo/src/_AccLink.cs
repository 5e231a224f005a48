/*
 * Declares the COM interface through which managed code drives an AccLink object. Setup calls come
 * first, then bool-returning calls that take a Database, then calls that take another AccLink,
 * then navigation calls, and last the paired value and SQLFlagConstants properties. Calls bind by
 * vtable slot in declaration order, and late-bound callers use the DispIds, which run from
 * 0x60090020 to 0x6009002F in that same order. Reordering or inserting methods therefore changes
 * which native member each call reaches.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// ComImport tells the runtime that instances come from COM and that the Guid names the
    /// interface to request from them. With no InterfaceType attribute, the interface is treated as
    /// dual.
    /// </summary>
    [ComImport]
    [Guid("B28E520A-E66E-4073-AC7E-9DA1936F24BA")]
    [TypeLibType((short)0x10D0)]
    public interface _AccLink
    {
        /// <summary>
        /// InternalCall marks a method with no managed body, so each call is forwarded to the COM
        /// object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090020)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090021)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090022)]
        bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090023)]
        bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090024)]
        bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090025)]
        bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090026)]
        bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090027)]
        bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090028)]
        bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60090029)]
        void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] AccLink Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009002A)]
        void AddRec([In] [MarshalAs(UnmanagedType.Interface)] AccLink Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009002B)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009002C)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009002D)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009002E)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6009002F)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Acgp { get; set; }
        /// <summary>
        /// Most data properties are followed by a SQLFlagConstants partner named with a Flag
        /// suffix. Buffer has no partner, and the property named Flag has its own partner,
        /// FlagFlag.
        /// </summary>
        SQLFlagConstants AcgpFlag { get; set; }
        int Buffer { get; set; }
        /// <summary>
        /// Crtm, Edtm and Trtm are the only DateTime values here; the other data properties are
        /// int.
        /// </summary>
        DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        int Flag { get; set; }
        SQLFlagConstants FlagFlag { get; set; }
        int Link { get; set; }
        SQLFlagConstants LinkFlag { get; set; }
        int Part { get; set; }
        SQLFlagConstants PartFlag { get; set; }
        int Prcs { get; set; }
        SQLFlagConstants PrcsFlag { get; set; }
        int Prgp { get; set; }
        SQLFlagConstants PrgpFlag { get; set; }
        int Ptgp { get; set; }
        SQLFlagConstants PtgpFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        int Test { get; set; }
        SQLFlagConstants TestFlag { get; set; }
        DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int Tsgp { get; set; }
        SQLFlagConstants TsgpFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }
}
