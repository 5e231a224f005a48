/*
 * Declares a dual COM interface with the same sixteen methods as _AccDat, with UpdateRec and
 * AddRec taking AccGrp, followed by field properties that each pair a value with a
 * SQLFlagConstants flag, plus Buffer and a read-only CountRec. Early-bound calls reach each member
 * by its position, so the methods and then the properties must stay in this order.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// The DispIds of this interface start at 0x60030018, lower than in the other record
    /// interfaces, and end at 0x60030027 on LastRec.
    /// </summary>
    [Guid("91B106EE-D27E-4BF7-8D20-9B2D267968D5"), ComImport, TypeLibType((short) 0x10d0)]
    public interface _AccGrp
    {
        /// <summary>
        /// These DispIds, 0x60030018 upward, are the same numbers TestGrpClass gives its methods in
        /// decimal, one for one from Clear to LastRec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030018)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030019)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001a)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x6003001b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001c)]
        bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001d)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030020)]
        bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take AccGrp, so this interface accepts only references of that type
        /// for them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030021)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] AccGrp Value);
        [DispId(0x60030022), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] AccGrp Value);
        [DispId(0x60030023), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GotoRec([In] int Index);
        [DispId(0x60030024), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030025)]
        bool NextRec();
        [DispId(0x60030026), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool PrevRec();
        /// <summary>
        /// LastRec's 0x60030027 is the last method id; among the properties after it, only CountRec
        /// has a DispId of its own.
        /// </summary>
        [DispId(0x60030027), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Each property here takes two vtable slots, get then set, in declaration order after
        /// LastRec, so the property order must match the type library just as the method order
        /// does; CountRec takes one slot because it has only a getter.
        /// </summary>
        SQLFlagConstants AbbrFlag { get; set; }
        /// <summary>
        /// Acgp and AcgpFlag appear here as in _AccDat, but _AccDat's Acc, AccFlag, Cagp and
        /// CagpFlag are not declared.
        /// </summary>
        int Acgp { get; set; }
        SQLFlagConstants AcgpFlag { get; set; }
        int Buffer { get; set; }
        /// <summary>
        /// CountRec's getter returns a VARIANT as object; its DispId 1745027072, 0x68030000, is the
        /// same in _AccDat and in TestGrpClass.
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
        /// Fctr is the only floating-point field, and a double crosses as an eight-byte real
        /// without conversion.
        /// </summary>
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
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
