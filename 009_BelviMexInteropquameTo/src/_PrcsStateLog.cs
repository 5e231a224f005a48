/*
 * Declares the COM interface for PrcsStateLog records. It has the same record calls and dispatch
 * ids as _PrcsStateDef but a different set of columns. Abbr, Fctr, Name, Text, Typ and CountRec
 * are not declared, and Fntm, Id, Part, Prcs, Time and Wkst appear, each paired with a flag.
 * Members bind by declaration order through the vtable and by dispatch id for late binding.
 */
namespace BelviMex.Interop.quameTo
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [TypeLibType(4304)]
    [ComImport, Guid("49DB8574-42E9-4EDE-BDEB-08FF037C43D8")]
    public interface _PrcsStateLog
    {
        [DispId(0x6003001a)]
        void Clear();
        [DispId(0x6003001b)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Add and AddBuffer both take an [Optional] DatabaseAddConstants; if a C# caller leaves it
        /// out, it arrives as the enum's zero value.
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
        [DispId(0x60030021)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill only has to expose IDispatch; this declaration does not restrict which object
        /// it is.
        /// </summary>
        [DispId(0x60030022)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [DispId(0x60030023)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] PrcsStateLog Value);
        [DispId(0x60030024)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] PrcsStateLog Value);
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
        int Buffer { get; set; }
        /// <summary>
        /// From here on, each column is followed by its SQLFlagConstants flag, Crtm by CrtmFlag and
        /// so on; Buffer above has no flag.
        /// </summary>
        System.DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        System.DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Fntm and Time are DateTime columns in addition to Crtm, Edtm and Trtm; all five marshal
        /// as OLE Automation DATE doubles.
        /// </summary>
        System.DateTime Fntm { get; set; }
        SQLFlagConstants FntmFlag { get; set; }
        /// <summary>
        /// Id, Part and Prcs are int columns with flags; as value types they cross by value and
        /// need no MarshalAs.
        /// </summary>
        int Id { get; set; }
        SQLFlagConstants IdFlag { get; set; }
        int Part { get; set; }
        SQLFlagConstants PartFlag { get; set; }
        int Prcs { get; set; }
        SQLFlagConstants PrcsFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        int State { get; set; }
        SQLFlagConstants StateFlag { get; set; }
        System.DateTime Time { get; set; }
        SQLFlagConstants TimeFlag { get; set; }
        System.DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
        /// <summary>
        /// Wkst comes last, so its vtable slot follows UserFlag; a member inserted earlier would
        /// shift every slot after it.
        /// </summary>
        int Wkst { get; set; }
        SQLFlagConstants WkstFlag { get; set; }
    }
}
