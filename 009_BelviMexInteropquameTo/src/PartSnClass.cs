/*
 * Wraps a COM coclass, chosen by its Guid, with the same extern methods as the other Part classes;
 * every call runs in the COM object. It has the smallest field set: no Abbr, Fctr or Text, but an
 * int Sn and an int property named Flag. Every field except Buffer and CountRec has a
 * SQLFlagConstants partner. UpdateRec and AddRec take PartSn.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// ComImport makes new create the COM object for this Guid, and the extern members call into
    /// it.
    /// </summary>
    [ComImport()]
    [Guid("3D2E5C41-0DA7-4004-A891-5F4084576D48")]
    [TypeLibType(2)]
    [ClassInterface(ClassInterfaceType.None)]
    public class PartSnClass : _PartSn, PartSn {
        /// <summary>
        /// These DispIds start below those of the other Part classes and run consecutively to
        /// LastRec; late-bound calls find members by these numbers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        public virtual extern void Clear();

        /// <summary>
        /// Value has the SQLFlagConstants type that each Flag-suffixed property here uses.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);

        /// <summary>
        /// Options is marked Optional, so it may be omitted; DB is passed as a COM interface
        /// pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        public virtual extern bool Add(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        public virtual extern bool AddBuffer(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// The optional Options here is an int, unlike the DatabaseAddConstants in Add and
        /// AddBuffer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern bool Find(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [Optional()] int Options);

        /// <summary>
        /// ListToFill is marshaled as IDispatch, so it must expose that interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern bool FillList(
            [In()] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// UpdateRec and AddRec take a PartSn through its interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern void UpdateRec(
            [In()] [MarshalAs(UnmanagedType.Interface)] PartSn Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern void AddRec(
            [In()] [MarshalAs(UnmanagedType.Interface)] PartSn Value);

        /// <summary>
        /// GotoRec takes an int index and, like the other position methods, returns bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern bool GotoRec([In()] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        public virtual extern bool PrevRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// CountRec is get-only and has its own DispId. Its value arrives as a VARIANT converted to
        /// object.
        /// </summary>
        [DispId(1745027072)]
        public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// Crtm, Edtm and Trtm are DateTime values, marshaled as COM DATE values.
        /// </summary>
        public virtual extern DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Flag is an int field, and FlagFlag is its SQLFlagConstants partner, following the same
        /// naming pattern as every other pair.
        /// </summary>
        public virtual extern int Flag { get; set; }
        public virtual extern SQLFlagConstants FlagFlag { get; set; }
        /// <summary>
        /// Name is the only string field on this class and crosses as a BSTR.
        /// </summary>
        public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants NameFlag { get; set; }
        public virtual extern int Part { get; set; }
        public virtual extern SQLFlagConstants PartFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        /// <summary>
        /// Sn is an int field that only this class has.
        /// </summary>
        public virtual extern int Sn { get; set; }
        public virtual extern SQLFlagConstants SnFlag { get; set; }
        public virtual extern DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }
}
