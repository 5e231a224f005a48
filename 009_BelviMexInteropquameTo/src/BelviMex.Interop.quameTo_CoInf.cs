/*
 * Exposes a COM record object both as a set of operations and as a set of field properties. The
 * operations match those of the other record interfaces. Every field except Buffer has a companion
 * property of type SQLFlagConstants, the same type that InitializeFlags takes.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// CoInf Interface
    /// </summary>
   [TypeLibType(4304)]
   [Guid("055795c4-c861-48f6-adba-82423baa5399")]
   [ComImport()]
    public interface _CoInf
    {
        #region Methods

        /// <summary>
        /// With ComImport and no InterfaceType attribute, the interface is treated as dual. The
        /// methods take the first slots after those of IDispatch, and the properties follow
        /// LastRec, each as a getter slot and then a setter slot.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809368)]
        void Clear();
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809369)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809370)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809371)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809372)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809373)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809374)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809375)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809376)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809377)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] CoInf Value);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809378)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] CoInf Value);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809379)]
        bool GotoRec([In] int Index);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809380)]
        bool FirstRec();
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809381)]
        bool NextRec();
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809382)]
        bool PrevRec();
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809383)]
        bool LastRec();

        #endregion

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Each Flag property belongs to the value property of the same stem, so AbbrFlag goes with
        /// Abbr and CoFlag with Co.
        /// </summary>
        SQLFlagConstants AbbrFlag { get; set; }
        /// <summary>
        /// Buffer is a plain int with no Flag partner, unlike the fields around it.
        /// </summary>
        int Buffer { get; set; }
        int Co { get; set; }
        SQLFlagConstants CoFlag { get; set; }
        /// <summary>
        /// DateTime values cross to and from the COM object as OLE Automation DATE values, which
        /// count days as a double, so the time of day is carried in the fraction.
        /// </summary>
        DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        /// <summary>
        /// Strings are passed as BSTRs in both directions, and a null string goes over as a null
        /// BSTR.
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
