/*
 * Defines the COM interface through which AreaInf objects are called. No InterfaceType attribute
 * is given, so the runtime treats it as dual and the order of declarations sets the vtable slots.
 * Each method takes one slot, and each property takes its get accessor and then its set accessor.
 * Moving, inserting or removing a member shifts every later slot and makes early-bound calls land
 * on the wrong server function.
 */
using System;
using System.Runtime.InteropServices;
namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// TypeLibType 4112 combines TypeLibTypeFlags.FHidden and FDispatchable. ComImport with this
    /// Guid as the IID ties the interface to the server's declaration.
    /// </summary>
    [ComImport, TypeLibType((short)4112), Guid("3DBE5B81-59BF-4844-8760-5A210740F73A")]
    public interface _AreaInf
    {
        void Clear();
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// The server returns a VARIANT_BOOL, where 0 is false and -1 is true, and this attribute
        /// has the marshaler turn it into a C# bool.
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
        /// Options is a plain int here, not an enum, and is passed as 0 when a C# caller omits it.
        /// </summary>
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// The record to copy from is passed as an AreaInf interface pointer, not by value.
        /// </summary>
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] AreaInf Value);
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] AreaInf Value);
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
        int Area { get; set; }
        SQLFlagConstants AreaFlag { get; set; }
        int Buffer { get; set; }
        /// <summary>
        /// CountRec is get-only and returned as a VARIANT, so it comes back as an object whose type
        /// the caller must check.
        /// </summary>
        [DispId(1745027072)]
        object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// DateTime marshals as an OLE Automation DATE, so values outside that type's range cannot
        /// cross the boundary.
        /// </summary>
        DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dept { get; set; }
        SQLFlagConstants DeptFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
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
