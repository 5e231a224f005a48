/*
 * Declares the dual COM interface _AccDat. It holds the shared record calls plus the record's
 * field properties, each field paired with a SQLFlagConstants flag. Managed calls go through the
 * interface's vtable in declaration order, and late-bound calls go through the dispatch ids. The
 * member order and the ids therefore both have to match the COM server's type library.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// (short)0x10d0 is 0x1000 FDispatchable plus 0x80 FNonExtensible plus 0x40 FDual plus 0x10
    /// FHidden. These are the same flags that _PrcsStateTrans and _RfcCode spell out by name.
    /// </summary>
    [Guid("4E8C237A-84F0-4FB9-9447-FB5517F4043D"), TypeLibType((short) 0x10d0), ComImport]
    public interface _AccDat
    {
        /// <summary>
        /// For a ComImport interface, the vtable slot of each member follows its position here.
        /// Inserting or reordering members shifts every later slot and sends calls to the wrong COM
        /// method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001c)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001d)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// DB travels as a COM interface pointer. Options may be omitted because of [Optional].
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001e)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001f)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030020)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030021)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030022)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030023)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill is marshaled as IDispatch, so any automation object can be handed over as the
        /// list.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030024)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take an AccDat, the interface with this one as its base, rather
        /// than a Database.
        /// </summary>
        [DispId(0x60030025), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] AccDat Value);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030026)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] AccDat Value);
        /// <summary>
        /// The dispatch ids run on without a gap, from 0x6003001c for Clear to 0x6003002b for
        /// LastRec.
        /// </summary>
        [DispId(0x60030027), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GotoRec([In] int Index);
        [DispId(0x60030028), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030029)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002a)]
        bool PrevRec();
        [DispId(0x6003002b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants AbbrFlag { get; set; }
        int Acc { get; set; }
        SQLFlagConstants AccFlag { get; set; }
        int Acgp { get; set; }
        SQLFlagConstants AcgpFlag { get; set; }
        /// <summary>
        /// Buffer is an int with no paired flag, unlike the record values around it.
        /// </summary>
        int Buffer { get; set; }
        int Cagp { get; set; }
        SQLFlagConstants CagpFlag { get; set; }
        /// <summary>
        /// CountRec is read-only. It returns object marshaled as Struct, which means a VARIANT, so
        /// the caller has to check its runtime type before using it as a number.
        /// </summary>
        [DispId(1745027072)]
        object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Fctr is the only double value; Abbr, Name and Text are strings, and Crtm, Edtm and Trtm
        /// are dates.
        /// </summary>
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        /// <summary>
        /// Strings cross COM as BSTRs, in both directions, as the getter and setter attributes
        /// state.
        /// </summary>
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants NameFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants TextFlag { get; set; }
        DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }
}
