/*
 * Wraps a third COM class through extern members that the runtime dispatches to the native object
 * created from the GUID below. Unlike the two classes before it, it has no Count indexer and no
 * Cmp property. It adds a string Logic property alongside integer and SQLFlagConstants properties.
 * Record methods take a Database as a COM interface pointer, and AddRec and UpdateRec take a
 * SmplReqCoact, which this class implements.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComImport()]
    [Guid("711004A2-4589-4AFA-94F2-3C2AD8337AF6")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class SmplReqCoactClass : _SmplReqCoact, SmplReqCoact {
        
        /// <summary>
        /// Method DispIds start at 1610809366, two lower than in SmplReqCoTsClass and
        /// SmplReqCoValClass. Clear is 1610809366 here but 1610809368 there.
        /// </summary>
        [DispId(1610809366)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();

        [DispId(1610809367)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);

        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);

        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);

        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Options here is a plain int, not an enum, and is marked optional in metadata. The values
        /// it accepts are defined by the COM object.
        /// </summary>
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);

        /// <summary>
        /// ListToFill is typed object, so any argument compiles; the runtime passes it to COM as an
        /// IDispatch pointer.
        /// </summary>
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] SmplReqCoact Value);

        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] SmplReqCoact Value);

        /// <summary>
        /// Each method from here to the end takes at most an int and returns the COM method's bool
        /// unchanged. The managed side keeps no position of its own.
        /// </summary>
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GotoRec([In()] int Index);

        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool FirstRec();

        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool NextRec();

        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool PrevRec();

        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        [DispId(1745027092)]
        public virtual extern int Buffer { get; set; }
        [DispId(1745027090)]
        public virtual extern int Coac { get; set; }
        /// <summary>
        /// Logic is converted between a managed string and a BSTR on each get and set, as the
        /// MarshalAs attributes on both accessors require.
        /// </summary>
        [DispId(1745027080)]
        public virtual extern string Logic { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027082)]
        public virtual extern int Ndx { get; set; }
        /// <summary>
        /// Sreq and SreqFlag pair an int with a SQLFlagConstants value, the enum InitializeFlags
        /// takes. Their DispIds are consecutive: 1745027084 and 1745027085.
        /// </summary>
        [DispId(1745027084)]
        public virtual extern int Sreq { get; set; }
        [DispId(1745027085)]
        public virtual extern SQLFlagConstants SreqFlag { get; set; }
    }
}
