/*
 * Wraps a COM coclass, chosen by its Guid, with the method set shared by the Part classes. Every
 * member is extern and runs inside the COM object. Database methods and bool position methods sit
 * beside field properties that have SQLFlagConstants partners. The fields include Fntm, Sttm and
 * Ptrv, which the other classes lack, and UpdateRec and AddRec take PartRev.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// Because the class is ComImport, new creates the COM object by this Guid and each extern
    /// member calls into it.
    /// </summary>
    [ComImport()]
    [Guid("B572854E-E5B7-4345-AD62-756A2F7AAA22")]
    [TypeLibType(2)]
    [ClassInterface(ClassInterfaceType.None)]
    public class PartRevClass : _PartRev, PartRev {
        /// <summary>
        /// The DispIds run consecutively from Clear to LastRec. The same numbers appear in other
        /// Part classes for different members, which is allowed because each object resolves its
        /// own numbers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern void Clear();

        /// <summary>
        /// Value is the SQLFlagConstants type that each Flag property below also uses.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);

        /// <summary>
        /// Options carries the Optional attribute, so it may be left out; DB is marshaled as an
        /// interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern bool Add(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern bool AddBuffer(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// The optional Options here is an int, not DatabaseAddConstants.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        public virtual extern bool Find(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] int Options);

        /// <summary>
        /// ListToFill is passed as an IDispatch pointer, so the argument must support IDispatch.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        public virtual extern bool FillList(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// UpdateRec and AddRec take a PartRev, so another instance of this class can be supplied.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        public virtual extern void UpdateRec(
            [In()] [MarshalAs(UnmanagedType.Interface)] PartRev Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        public virtual extern void AddRec(
            [In()] [MarshalAs(UnmanagedType.Interface)] PartRev Value);

        /// <summary>
        /// The index is an int. Like the parameterless position methods, GotoRec returns bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        public virtual extern bool GotoRec([In()] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809386)]
        public virtual extern bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809387)]
        public virtual extern bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809388)]
        public virtual extern bool PrevRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809389)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Abbr, Name and Text are BSTR strings. Each field has a SQLFlagConstants partner ending
        /// in Flag, except Buffer and CountRec.
        /// </summary>
        public virtual extern SQLFlagConstants AbbrFlag { get; set; }
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// CountRec has only a getter. It returns a VARIANT marshaled to object, so callers must
        /// check or convert its type.
        /// </summary>
        [DispId(1745027072)]
        public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// Crtm, Edtm, Fntm, Sttm and Trtm are DateTime values, carried as COM DATE values.
        /// </summary>
        public virtual extern DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Fctr is the only double field.
        /// </summary>
        public virtual extern double Fctr { get; set; }
        public virtual extern SQLFlagConstants FctrFlag { get; set; }
        /// <summary>
        /// Fntm and Sttm are date fields found on no other Part class.
        /// </summary>
        public virtual extern DateTime Fntm { get; set; }
        public virtual extern SQLFlagConstants FntmFlag { get; set; }
        public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants NameFlag { get; set; }
        public virtual extern int Part { get; set; }
        public virtual extern SQLFlagConstants PartFlag { get; set; }
        /// <summary>
        /// Ptrv is an int field found only here, with its PtrvFlag partner.
        /// </summary>
        public virtual extern int Ptrv { get; set; }
        public virtual extern SQLFlagConstants PtrvFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        public virtual extern DateTime Sttm { get; set; }
        public virtual extern SQLFlagConstants SttmFlag { get; set; }
        public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants TextFlag { get; set; }
        public virtual extern DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }
}
