/*
 * Wraps a creatable COM class whose extern members the runtime forwards to the COM object. It has
 * the same method set as the other record classes. Its properties are ints and DateTimes only,
 * with no string, no double and no CountRec. Every property except Buffer has a SQLFlagConstants
 * partner named with Flag added.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace BelviMex.Interop.quameTo
{

    /// <summary>
    /// The Guid is the CLSID that new AccLinkClass() uses to create the COM object. ClassInterface
    /// None exposes members only through _AccLink and AccLink.
    /// </summary>
    [Guid("92B5ABD2-EBC6-4384-9311-9C49F17BAA1B"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport]
    public class AccLinkClass : _AccLink, AccLink
    {
        /// <summary>
        /// Ids are specific to each class: Clear is 1610809376 here but 1610809372 on AccDatClass,
        /// so late-bound callers must look them up per class.
        /// </summary>
        [DispId(1610809376), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809377)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options is marked Optional, so COM-aware callers may leave it out.
        /// </summary>
        [DispId(1610809378), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(1610809379), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809380)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809381), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809382)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Find's Options is a plain int, not DatabaseAddConstants.
        /// </summary>
        [DispId(1610809383), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [DispId(1610809384), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec accept only an AccLink interface.
        /// </summary>
        [DispId(1610809385), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] AccLink Value);
        [DispId(1610809386), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] AccLink Value);
        [DispId(1610809387), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        [DispId(1610809388), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [DispId(1610809389), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        [DispId(1610809390), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809391)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern int Acgp { get; set; }
        /// <summary>
        /// No property in this class carries a DispId.
        /// </summary>
        public virtual extern SQLFlagConstants AcgpFlag { get; set; }
        /// <summary>
        /// Buffer is the only property without a Flag partner.
        /// </summary>
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// DateTime values cross as OLE dates, with a narrower range than .NET DateTime.
        /// </summary>
        public virtual extern DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Flag is an ordinary int value. FlagFlag is its SQLFlagConstants partner, following the
        /// same pattern as the other properties.
        /// </summary>
        public virtual extern int Flag { get; set; }
        public virtual extern SQLFlagConstants FlagFlag { get; set; }
        public virtual extern int Link { get; set; }
        public virtual extern SQLFlagConstants LinkFlag { get; set; }
        public virtual extern int Part { get; set; }
        public virtual extern SQLFlagConstants PartFlag { get; set; }
        public virtual extern int Prcs { get; set; }
        public virtual extern SQLFlagConstants PrcsFlag { get; set; }
        public virtual extern int Prgp { get; set; }
        public virtual extern SQLFlagConstants PrgpFlag { get; set; }
        public virtual extern int Ptgp { get; set; }
        public virtual extern SQLFlagConstants PtgpFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        public virtual extern int Test { get; set; }
        public virtual extern SQLFlagConstants TestFlag { get; set; }
        public virtual extern DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int Tsgp { get; set; }
        public virtual extern SQLFlagConstants TsgpFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }

}
