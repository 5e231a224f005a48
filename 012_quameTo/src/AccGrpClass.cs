/*
 * Wraps a creatable COM class whose members are all extern, so the runtime forwards each call to
 * the COM object. Its members follow the same layout as AccDatClass: database methods that take a
 * Database interface, bool-returning Rec navigation, and value properties paired with
 * SQLFlagConstants Flag properties. It lacks the Acc and Cagp pairs.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace BelviMex.Interop.quameTo
{

    /// <summary>
    /// The Guid is the CLSID that new AccGrpClass() uses to create the COM object. ClassInterface
    /// None exposes members only through _AccGrp and AccGrp.
    /// </summary>
    [ComImport, Guid("0B7BE1E3-8515-4D14-9B15-40EA3455FED4"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class AccGrpClass : _AccGrp, AccGrp
    {
        /// <summary>
        /// DispIds here run from 1610809368, four below AccDatClass, so ids do not carry over
        /// between the classes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809368)]
        public virtual extern void Clear();
        [DispId(1610809369), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options is marked Optional, so COM-aware callers may leave it out.
        /// </summary>
        [DispId(1610809370), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809371)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(1610809372), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809373)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809374), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809375), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill must be reachable as IDispatch for the COM side to take it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809376)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Only an AccGrp interface can be passed to UpdateRec and AddRec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809377)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] AccGrp Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809378)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] AccGrp Value);
        /// <summary>
        /// GotoRec takes an int index and returns bool, as the navigation methods below do.
        /// </summary>
        [DispId(1610809379), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809380)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809381)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809382)]
        public virtual extern bool PrevRec();
        [DispId(1610809383), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants AbbrFlag { get; set; }
        /// <summary>
        /// Acgp, Dsbl, Rfc and User appear as flagged int properties in AccDatClass, AccGrpClass
        /// and AccLinkClass.
        /// </summary>
        public virtual extern int Acgp { get; set; }
        public virtual extern SQLFlagConstants AcgpFlag { get; set; }
        /// <summary>
        /// Buffer is the only settable value property here without a Flag partner.
        /// </summary>
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// CountRec is read-only and returned as a VARIANT, so the caller gets a boxed value whose
        /// runtime type the COM side decides.
        /// </summary>
        [DispId(1745027072)]
        public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// DateTime values cross as OLE dates, with a narrower range than .NET DateTime.
        /// </summary>
        public virtual extern DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        public virtual extern double Fctr { get; set; }
        public virtual extern SQLFlagConstants FctrFlag { get; set; }
        /// <summary>
        /// String properties marshal as BSTR on get and set.
        /// </summary>
        public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants NameFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants TextFlag { get; set; }
        public virtual extern DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }

}
