/*
 * Binds a COM class, identified by the GUID below, to managed code. new SmplReqCoTsClass() asks
 * COM to create the object registered under that GUID, and the runtime forwards every extern
 * member call to it. No managed logic runs: no member has a body, so results and any state kept
 * between calls live in the COM object. Parameters typed Database cross as COM interface pointers.
 * A failing HRESULT from any call surfaces as a managed exception, not as a false return.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ClassInterfaceType.None means no class interface is generated, so late-bound callers reach
    /// these members through the two implemented interfaces. Construction throws a COMException if
    /// no class is registered under the GUID.
    /// </summary>
    [ComImport()]
    [Guid("16964444-C678-4FEB-934E-7B3301277C5B")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class SmplReqCoTsClass : _SmplReqCoTs, SmplReqCoTs {
        
        /// <summary>
        /// Method DispIds run from 1610809368 to 1610809383 in declaration order, and IDispatch
        /// callers use them. Other classes in this namespace number the same method names
        /// differently, so the values cannot be copied between classes.
        /// </summary>
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();

        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);

        /// <summary>
        /// Options carries the Optional attribute in metadata. The bool is the COM method's return
        /// value and is only produced once the call returns without a failing HRESULT.
        /// </summary>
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

        /// <summary>
        /// ListToFill is typed object, so the compiler checks nothing about it; the runtime hands
        /// it to COM as an IDispatch pointer.
        /// </summary>
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// Value is typed as the SmplReqCoTs interface, which this class implements, so another
        /// SmplReqCoTsClass instance can be passed.
        /// </summary>
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] SmplReqCoTs Value);

        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] SmplReqCoTs Value);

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
        public virtual extern int Buffer { get; set; }
        public virtual extern int Cmp { get; set; }
        public virtual extern int Coac { get; set; }
        public virtual extern SQLFlagConstants CoacFlag { get; set; }
        public virtual extern int Ndx { get; set; }
        public virtual extern int Test { get; set; }
        /// <summary>
        /// IndexerName gives this read-only indexer the metadata name Count. C# callers write
        /// obj[db], and the returned VARIANT arrives as object, so the caller must cast it.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
        public virtual extern object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
    }
}
