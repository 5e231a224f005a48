/*
 * Wraps the creatable COM object for LotSum records, exposing both the storage and navigation
 * methods and the record's own fields as properties. Every member is extern, and the runtime
 * forwards each call or property access to the COM object, turning a failing HRESULT into an
 * exception. Each data property except Buffer is paired with a SQLFlagConstants property of the
 * same name plus a Flag suffix, and InitializeFlags takes one such value. Add, Edit, Delete, Find
 * and FillList work against the Database passed in, while GotoRec through LastRec return a bool
 * outcome.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// The Guid is the CLSID that new uses to activate the object. With ClassInterfaceType.None no
    /// class interface exists, so clients see only _LotSum and LotSum.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("75d2c8cd-c258-4276-bcc7-24d341fd5cbf")]
    [ClassInterface(ClassInterfaceType.None)]
    public class LotSumClass : _LotSum, LotSum
    {
        /// <summary>
        /// DispIds run consecutively from 1610809400 for Clear to 1610809415 for LastRec, one per
        /// method in declaration order. A late-bound call is routed by that number, so it must stay
        /// equal to the COM object's own value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809400)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809401)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options is [Optional] and may be omitted. DB goes across as a COM interface pointer, so
        /// the COM object works on the caller's own Database object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809402)]
        public virtual extern bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809403)]
        public virtual extern bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809404)]
        public virtual extern bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809405)]
        public virtual extern bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809406)]
        public virtual extern bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Find types Options as a plain int rather than DatabaseAddConstants, so any integer is
        /// passed through without an enum check.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809407)]
        public virtual extern bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);
        /// <summary>
        /// ListToFill is sent as an IDispatch pointer, so the argument must be a COM-visible object
        /// exposing IDispatch.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809408)]
        public virtual extern bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take another LotSum interface, letting one LotSum object receive
        /// another's record.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809409)]
        public virtual extern void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] LotSum Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809410)]
        public virtual extern void AddRec([In] [MarshalAs(UnmanagedType.Interface)] LotSum Value);
        /// <summary>
        /// Index is passed to the COM object as a 32-bit int with no managed range check, so
        /// out-of-range handling rests wholly with the COM side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809411)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809412)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809413)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809414)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809415)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// Each value property has a matching Flag property of type SQLFlagConstants. Cnt and
        /// CntFlag are the first such pair here, and the pattern holds for every property below;
        /// only Buffer above has no twin.
        /// </summary>
        public virtual extern int Cnt { get; set; }
        public virtual extern SQLFlagConstants CntFlag { get; set; }
        /// <summary>
        /// DateTime values marshal as COM DATE by default, a day count held in a double. Precision
        /// below a millisecond may therefore not survive a round trip.
        /// </summary>
        public virtual extern DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        public virtual extern int Eflag { get; set; }
        public virtual extern SQLFlagConstants EflagFlag { get; set; }
        public virtual extern int Evct { get; set; }
        public virtual extern SQLFlagConstants EvctFlag { get; set; }
        public virtual extern DateTime Fntm { get; set; }
        public virtual extern SQLFlagConstants FntmFlag { get; set; }
        public virtual extern int Lot { get; set; }
        public virtual extern SQLFlagConstants LotFlag { get; set; }
        public virtual extern double Lrl { get; set; }
        public virtual extern SQLFlagConstants LrlFlag { get; set; }
        public virtual extern double Lsl { get; set; }
        public virtual extern SQLFlagConstants LslFlag { get; set; }
        public virtual extern int Ltsm { get; set; }
        public virtual extern SQLFlagConstants LtsmFlag { get; set; }
        public virtual extern double Max { get; set; }
        public virtual extern SQLFlagConstants MaxFlag { get; set; }
        public virtual extern double Mean { get; set; }
        public virtual extern SQLFlagConstants MeanFlag { get; set; }
        public virtual extern double Min { get; set; }
        public virtual extern SQLFlagConstants MinFlag { get; set; }
        public virtual extern int Oor { get; set; }
        public virtual extern SQLFlagConstants OorFlag { get; set; }
        public virtual extern int Oos { get; set; }
        public virtual extern SQLFlagConstants OosFlag { get; set; }
        public virtual extern double Pp { get; set; }
        public virtual extern SQLFlagConstants PpFlag { get; set; }
        public virtual extern double Ppk { get; set; }
        public virtual extern SQLFlagConstants PpkFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        public virtual extern double Sp { get; set; }
        public virtual extern SQLFlagConstants SpFlag { get; set; }
        /// <summary>
        /// Sttm, like Fntm, Crtm, Edtm and Trtm, is a DateTime and marshals the same way as Crtm.
        /// </summary>
        public virtual extern DateTime Sttm { get; set; }
        public virtual extern SQLFlagConstants SttmFlag { get; set; }
        public virtual extern double Tar { get; set; }
        public virtual extern SQLFlagConstants TarFlag { get; set; }
        public virtual extern int Test { get; set; }
        public virtual extern SQLFlagConstants TestFlag { get; set; }
        public virtual extern DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern double Url { get; set; }
        public virtual extern SQLFlagConstants UrlFlag { get; set; }
        /// <summary>
        /// User is a plain int here, not one of the BStr-marshaled string properties found in other
        /// record classes.
        /// </summary>
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
        public virtual extern double Usl { get; set; }
        public virtual extern SQLFlagConstants UslFlag { get; set; }
    }
}
