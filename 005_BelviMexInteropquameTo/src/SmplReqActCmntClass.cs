/*
 * Declares a creatable COM coclass for SmplReqActCmnt records. A caller creates it, sets fields
 * and passes a Database to its methods, while the runtime forwards each extern call to the COM
 * object through the listed interfaces. Besides the single-record methods, it declares five
 * position methods, GotoRec through LastRec, each returning a bool. It also has a FillList that
 * takes an IDispatch object and a read-only indexer keyed by Database. Coac is the only field with
 * a SQLFlagConstants partner.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    // No copy of the type library holds this coclass's ID; the Guid is made up.
    [ComImport]
    [Guid("A22B00D0-890D-576B-AFBC-FB520D5A7020")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class SmplReqActCmntClass : _SmplReqActCmnt, SmplReqActCmnt
    {
        /// <summary>
        /// DispIds rise by one in declaration order from Clear to LastRec. They identify members
        /// for IDispatch-based calls, not vtable slots.
        /// </summary>
        [DispId(1610809364)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// When Options is left out in C#, default(DatabaseAddConstants), that is 0, is sent.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        public virtual extern bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [DispId(1610809367)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        public virtual extern bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        public virtual extern bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

        /// <summary>
        /// ListToFill is declared as object but crosses as an IDispatch pointer, so whatever is
        /// passed must be reachable through IDispatch.
        /// </summary>
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqActCmnt Value);

        /// <summary>
        /// Takes the SmplReqActCmnt interface, so any implementer of it can be handed in, not only
        /// this class.
        /// </summary>
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqActCmnt Value);

        /// <summary>
        /// Index is a 32-bit int passed by value. The bool result comes back as a VARIANT_BOOL.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern bool GotoRec([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern bool PrevRec();

        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();

        public virtual extern int Buffer { get; set; }

        public virtual extern int Coac { get; set; }

        public virtual extern SQLFlagConstants CoacFlag { get; set; }

        public virtual extern int Ndx { get; set; }

        public virtual extern int Opt { get; set; }
        /// <summary>
        /// C# reads this getter as obj[db], while COM and languages that use the metadata name see
        /// it as Count. The VARIANT result arrives as a boxed object whose type the COM side picks.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
        public virtual extern object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
    }
}
