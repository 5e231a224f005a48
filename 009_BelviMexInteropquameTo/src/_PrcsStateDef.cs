/*
 * Declares the COM interface for PrcsStateDef records. It clears and flags a record, sends it to
 * or loads it from a Database, steps through records, and reads each column next to its
 * SQLFlagConstants flag. Its columns match _PrcsGrp except that Prgp is absent and State and Typ
 * are added, each with a flag. Vtable calls follow declaration order, so a member may be added
 * only at the position the server gives it.
 */
namespace BelviMex.Interop.quameTo
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("02CAA90F-9ED4-4F0C-9F2D-3FD682FAE47C")]
    [TypeLibType(4304)]
    [ComImport]
    public interface _PrcsStateDef
    {
        [DispId(0x6003001a)]
        void Clear();
        [DispId(0x6003001b)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// AddBuffer has the same signature as Add, including the optional Options, which is zero
        /// when a C# caller leaves it out.
        /// </summary>
        [DispId(0x6003001c)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x6003001d)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x6003001e)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001f)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60030020)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Find(db) compiles as Find(db, 0) because Options is an [Optional] int.
        /// </summary>
        [DispId(0x60030021)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [DispId(0x60030022)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take the PrcsStateDef coclass and pass it as a COM interface
        /// pointer.
        /// </summary>
        [DispId(0x60030023)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] PrcsStateDef Value);
        [DispId(0x60030024)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] PrcsStateDef Value);
        [DispId(0x60030025)]
        bool GotoRec([In] int Index);
        [DispId(0x60030026)]
        bool FirstRec();
        [DispId(0x60030027)]
        bool NextRec();
        [DispId(0x60030028)]
        bool PrevRec();
        [DispId(0x60030029)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants AbbrFlag { get; set; }
        /// <summary>
        /// Buffer is the only plain int property without a paired flag.
        /// </summary>
        int Buffer { get; set; }
        /// <summary>
        /// CountRec uses the same dispatch id as on _PrcsGrp. It is read-only and returns a VARIANT
        /// boxed into object.
        /// </summary>
        [DispId(1745027072)]
        object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        System.DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        System.DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Fctr is the only double column; it and FctrFlag cross the COM boundary as plain values.
        /// </summary>
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants NameFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        /// <summary>
        /// State and Typ, with their flags, are the columns this record has beyond those of
        /// _PrcsGrp.
        /// </summary>
        int State { get; set; }
        SQLFlagConstants StateFlag { get; set; }
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants TextFlag { get; set; }
        /// <summary>
        /// DateTime columns marshal as OLE Automation DATE values, so the time of day travels as
        /// the fraction of a day.
        /// </summary>
        System.DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int Typ { get; set; }
        SQLFlagConstants TypFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }
}
