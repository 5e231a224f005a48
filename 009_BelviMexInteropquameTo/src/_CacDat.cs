/*
 * Defines the COM interface through which CacDat objects are called. Without an InterfaceType
 * attribute the runtime treats it as dual, so declaration order sets the vtable layout. Each
 * method takes one slot, and each property takes its get accessor and then its set accessor.
 * Reordering, adding or removing members shifts the later slots and sends early-bound calls to the
 * wrong server function.
 */
using System;
using System.Runtime.InteropServices;
namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// TypeLibType 4112 combines FHidden and FDispatchable. The Guid is the IID that ComImport
    /// binds to the server's interface.
    /// </summary>
    [ComImport, TypeLibType((short)4112), Guid("03FCF96B-E79E-450B-948C-42EC2B3C186D")]
    public interface _CacDat
    {
        void Clear();
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// A VARIANT_BOOL from the server, 0 for false and -1 for true, is converted to bool by
        /// this attribute.
        /// </summary>
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Options is an int here, and omitting it passes 0.
        /// </summary>
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// The source record is passed as a CacDat interface pointer.
        /// </summary>
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] CacDat Value);
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] CacDat Value);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool GotoRec([In] int Index);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool FirstRec();
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool NextRec();
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool PrevRec();
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants AbbrFlag { get; set; }
        int Buffer { get; set; }
        int Cac { get; set; }
        SQLFlagConstants CacFlag { get; set; }
        int Cagp { get; set; }
        SQLFlagConstants CagpFlag { get; set; }
        /// <summary>
        /// CountRec is read-only and comes back as a VARIANT boxed in object, so its type needs
        /// checking.
        /// </summary>
        [DispId(1745027072)]
        object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// DateTime is marshaled as an OLE Automation DATE.
        /// </summary>
        DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants NameFlag { get; set; }
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants TextFlag { get; set; }
        DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }
}
