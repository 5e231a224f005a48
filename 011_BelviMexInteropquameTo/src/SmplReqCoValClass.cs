/*
 * Exposes a second COM class, under its own GUID, with the same pattern of extern members
 * forwarded by the runtime to the created object. Its methods match the other record classes here,
 * except that AddRec and UpdateRec take a SmplReqCoVal. All data and any cursor state sit in the
 * COM object, so managed code sees only what each call returns or what a property yields.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// FCanCreate records in the type library that instances of this class may be created directly.
    /// </summary>
    [ComImport()]
    [Guid("B9B02CA2-CEA4-4520-8B04-DC319A314B92")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class SmplReqCoValClass : _SmplReqCoVal, SmplReqCoVal {
        
        /// <summary>
        /// Method DispIds here equal those in SmplReqCoTsClass, 1610809368 to 1610809383, so the
        /// same name maps to the same ID in these two classes only.
        /// </summary>
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();

        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);

        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);

        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);

        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);

        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// UpdateRec and AddRec return nothing, so a problem on the native side can appear only as
        /// an exception from a failing HRESULT.
        /// </summary>
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] SmplReqCoVal Value);

        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] SmplReqCoVal Value);

        /// <summary>
        /// Index is passed by value as a 32-bit integer. The COM object decides which values it
        /// accepts and when the call returns false; nothing is checked here.
        /// </summary>
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GotoRec([In()] int Index);

        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool FirstRec();

        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool NextRec();

        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool PrevRec();

        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        [DispId(1745027094)]
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// Unlike in SmplReqCoTsClass, each property here carries an explicit DispId, for example
        /// 1745027080 for Cmp. A late-bound get and set of one property share that ID.
        /// </summary>
        [DispId(1745027080)]
        public virtual extern int Cmp { get; set; }
        [DispId(1745027086)]
        public virtual extern int Coac { get; set; }
        [DispId(1745027087)]
        public virtual extern SQLFlagConstants CoacFlag { get; set; }
        /// <summary>
        /// The Count indexer takes a Database and returns a VARIANT converted to object. It has no
        /// setter, so assigning through obj[db] does not compile.
        /// </summary>
        [DispId(1745027073)]
        [IndexerName("Count")]
        public virtual extern object this[[In, MarshalAs(UnmanagedType.Interface)] Database DB] { [return: MarshalAs(UnmanagedType.Struct)] get; }
        [DispId(1745027084)]
        public virtual extern int Ndx { get; set; }
        /// <summary>
        /// Typ exists here but not in SmplReqCoTsClass, which has Test instead, so code shared
        /// across these classes cannot assume the same property names.
        /// </summary>
        [DispId(1745027082)]
        public virtual extern int Typ { get; set; }
    }
}
