/*
 * Declares the COM interface for PrcsGrp records. Through it a caller clears a record and sets its
 * flags, sends the record to or loads it from a Database with Add, Edit, Delete, Find and
 * FillList, and steps through records with GotoRec, FirstRec, NextRec, PrevRec and LastRec. It
 * also reads and writes each column next to its SQLFlagConstants flag. Early-bound calls reach the
 * server by vtable slot, which follows declaration order, and late-bound calls reach it by
 * dispatch id, so both must match the server.
 */
namespace BelviMex.Interop.quameTo
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// TypeLibType 4304 is FHidden, FDual, FNonExtensible and FDispatchable together (16 + 64 + 128
    /// + 4096), so the interface can be reached through its vtable or through IDispatch.
    /// </summary>
    [Guid("0E92C8F3-8BA7-4EF4-BCB4-4E59594E6261")]
    [TypeLibType(4304)]
    [ComImport]
    public interface _PrcsGrp
    {
        [DispId(0x60030018)]
        void Clear();
        [DispId(0x60030019)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options is [Optional] with no default value, so a C# call that leaves it out passes
        /// default(DatabaseAddConstants), the enum's zero value. DB crosses as a COM interface
        /// pointer.
        /// </summary>
        [DispId(0x6003001a)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x6003001b)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x6003001c)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001d)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001e)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001f)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill is typed object and marshaled as IDispatch, so the managed side requires only
        /// that the object expose IDispatch.
        /// </summary>
        [DispId(0x60030020)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take the PrcsGrp coclass type, not this interface, and pass it as
        /// an interface pointer.
        /// </summary>
        [DispId(0x60030021)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] PrcsGrp Value);
        [DispId(0x60030022)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] PrcsGrp Value);
        [DispId(0x60030023)]
        bool GotoRec([In] int Index);
        [DispId(0x60030024)]
        bool FirstRec();
        [DispId(0x60030025)]
        bool NextRec();
        [DispId(0x60030026)]
        bool PrevRec();
        [DispId(0x60030027)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Each column is followed by its SQLFlagConstants flag, Abbr by AbbrFlag and so on;
        /// InitializeFlags takes that same type.
        /// </summary>
        SQLFlagConstants AbbrFlag { get; set; }
        /// <summary>
        /// Buffer is an int with no paired flag, unlike the columns around it.
        /// </summary>
        int Buffer { get; set; }
        /// <summary>
        /// CountRec is read-only and returns a VARIANT boxed into object, so the server decides its
        /// runtime type and callers must cast it.
        /// </summary>
        [DispId(1745027072)]
        object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// DateTime columns use the default COM marshaling as OLE Automation DATE, a double where
        /// the fraction holds the time of day.
        /// </summary>
        System.DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        System.DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants NameFlag { get; set; }
        /// <summary>
        /// Prgp is the one column here that _PrcsStateDef does not declare.
        /// </summary>
        int Prgp { get; set; }
        SQLFlagConstants PrgpFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants TextFlag { get; set; }
        System.DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }
}
