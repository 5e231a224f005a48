/*
 * Wraps a second COM coclass, chosen by its own Guid, with the same member shape as PartDatClass.
 * All of its members are extern and run in the COM object. The data methods take a Database, the
 * position methods return bool, and the field properties have SQLFlagConstants partners. It has no
 * Div or Part field, and UpdateRec and AddRec take PartGrp.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// ComImport makes new create the COM object for this Guid and binds each extern member to it;
    /// no member runs managed code.
    /// </summary>
    [ComImport()]
    [Guid("FFD46F85-24B9-4282-9B76-42632DE27099")]
    [TypeLibType(2)]
    [ClassInterface(ClassInterfaceType.None)]
    public class PartGrpClass : _PartGrp, PartGrp {
        /// <summary>
        /// These DispIds start lower than the ones in PartDatClass, so the same number names
        /// different members in different classes. Each number is resolved against its own object's
        /// dispatch table, so the overlap does no harm.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        public virtual extern void Clear();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);

        /// <summary>
        /// Options is optional and typed DatabaseAddConstants, while DB is passed as a COM
        /// interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        public virtual extern bool Add(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        public virtual extern bool AddBuffer(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// The optional Options here is an int, unlike the enum used by Add and AddBuffer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern bool Find(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] int Options);

        /// <summary>
        /// ListToFill must expose IDispatch, since it is marshaled as an IDispatch pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern bool FillList(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// UpdateRec and AddRec accept another PartGrp through its interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern void UpdateRec(
            [In()] [MarshalAs(UnmanagedType.Interface)] PartGrp Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern void AddRec(
            [In()] [MarshalAs(UnmanagedType.Interface)] PartGrp Value);

        /// <summary>
        /// The index is an int, and the result is a bool, like the results of FirstRec, NextRec,
        /// PrevRec and LastRec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern bool GotoRec([In()] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        public virtual extern bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        public virtual extern bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        public virtual extern bool PrevRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Abbr, Name and Text are BSTR strings. Each field is paired with a SQLFlagConstants
        /// property ending in Flag; Buffer and CountRec are not.
        /// </summary>
        public virtual extern SQLFlagConstants AbbrFlag { get; set; }
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// CountRec is read-only and comes back as a VARIANT marshaled to object; callers must
        /// convert it before numeric use.
        /// </summary>
        [DispId(1745027072)]
        public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// Crtm, Edtm and Trtm are DateTime values, carried as COM DATE values.
        /// </summary>
        public virtual extern DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Fctr is the only double here.
        /// </summary>
        public virtual extern double Fctr { get; set; }
        public virtual extern SQLFlagConstants FctrFlag { get; set; }
        public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants NameFlag { get; set; }
        /// <summary>
        /// Ptgp is an int field that PartDatClass also has.
        /// </summary>
        public virtual extern int Ptgp { get; set; }
        public virtual extern SQLFlagConstants PtgpFlag { get; set; }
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
