/*
 * Wraps a COM coclass, chosen by the Guid, as a managed class whose members have no managed body,
 * so the runtime forwards every call and property access to the COM object. Several methods take a
 * Database. A group of bool methods takes no arguments, and GotoRec takes an int index. The
 * properties hold one record's fields, and most of them have a SQLFlagConstants partner, which is
 * the enum InitializeFlags also accepts.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// Because the class is ComImport, calling new on it asks COM for an object of this class
    /// identifier, and the extern members are bound to that object instead of to managed code.
    /// </summary>
    [ComImport()]
    [Guid("945112FA-85D7-438E-8C80-3CB8F638172F")]
    [TypeLibType(2)]
    [ClassInterface(ClassInterfaceType.None)]
    public class PartDatClass : _PartDat, PartDat {
        /// <summary>
        /// A late-bound IDispatch call reaches a member through its DispId. Here the numbers run
        /// consecutively from Clear to LastRec, so changing one sends such calls to a different
        /// member or to none.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        public virtual extern void Clear();

        /// <summary>
        /// Value has the same SQLFlagConstants type as each Flag property declared below.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);

        /// <summary>
        /// DB crosses as a COM interface pointer. Options carries the Optional attribute, so C#
        /// callers may leave it out.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern bool Add(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern bool AddBuffer(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// The optional Options here is a plain int, not the DatabaseAddConstants that Add and
        /// AddBuffer take.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern bool Find(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] int Options);

        /// <summary>
        /// ListToFill is marshaled as an IDispatch pointer, so the argument must expose IDispatch;
        /// a managed object is reached through its COM-callable wrapper.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        public virtual extern bool FillList(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// UpdateRec and AddRec take a PartDat interface, so another instance of this class can be
        /// passed in.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        public virtual extern void UpdateRec(
            [In()] [MarshalAs(UnmanagedType.Interface)] PartDat Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        public virtual extern void AddRec(
            [In()] [MarshalAs(UnmanagedType.Interface)] PartDat Value);

        /// <summary>
        /// GotoRec is the only position method with an argument; it and the four parameterless ones
        /// all return bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        public virtual extern bool GotoRec([In()] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        public virtual extern bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        public virtual extern bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809386)]
        public virtual extern bool PrevRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809387)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Abbr, Name and Text cross as BSTRs in both directions. Each field property has a
        /// SQLFlagConstants partner ending in Flag; Buffer and CountRec are the exceptions.
        /// </summary>
        public virtual extern SQLFlagConstants AbbrFlag { get; set; }
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// CountRec is get-only and is the only property with its own DispId. It returns a VARIANT
        /// marshaled to object, so callers must check or convert the boxed type.
        /// </summary>
        [DispId(1745027072)]
        public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// Crtm, Edtm and Trtm are DateTime values, which interop marshals as COM DATE values.
        /// </summary>
        public virtual extern DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        /// <summary>
        /// Div, with its DivFlag, is a field that the PartGrp, PartLot, PartRev and PartSn classes
        /// do not have.
        /// </summary>
        public virtual extern int Div { get; set; }
        public virtual extern SQLFlagConstants DivFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Fctr is the only double field on this class.
        /// </summary>
        public virtual extern double Fctr { get; set; }
        public virtual extern SQLFlagConstants FctrFlag { get; set; }
        public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants NameFlag { get; set; }
        public virtual extern int Part { get; set; }
        public virtual extern SQLFlagConstants PartFlag { get; set; }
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
