/*
 * Declares the COM dual interface to a native NccLim record object. It uses the same sixteen
 * record methods as the sibling interfaces and has the longest field list among them. The runtime
 * forwards each call to the native object, and no member has managed code behind it. Each field
 * except Buffer has a SQLFlagConstants flag property declared right after it. The doubles T1l
 * through T2up and Mavl through Mavup come in groups of four, and each member has its own flag.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// This has the same member layout as the other record interfaces. Its DispIds overlap the ones
    /// in _LotSum and must not be copied across.
    /// </summary>
    [Guid("A99E9295-26FA-4B70-B0D4-8202531015B2")]
    [TypeLibType(4304)]
    [ComImport()]
    public interface _NccLim {
        /// <summary>
        /// 1610809406 is 0x6003003E, which _LotSum gives to DeleteBuffer; here it is Clear. The
        /// block runs to LastRec at 1610809421, so late-bound calls must use this interface's own
        /// ids.
        /// </summary>
        [DispId(1610809406)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        
        [DispId(1610809407)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        [DispId(1610809408)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809409)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809410)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809411)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809412)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809413)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        [DispId(1610809414)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// UpdateRec and AddRec take an NccLim coclass instance marshalled as an interface pointer.
        /// </summary>
        [DispId(1610809415)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] NccLim Value);
        
        [DispId(1610809416)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] NccLim Value);
        
        [DispId(1610809417)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        
        [DispId(1610809418)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        
        [DispId(1610809419)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        
        [DispId(1610809420)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        [DispId(1610809421)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Aflag { get; set; }
        SQLFlagConstants AflagFlag { get; set; }
        /// <summary>
        /// Buffer has no Flag partner, unlike every other field.
        /// </summary>
        int Buffer { get; set; }
        System.DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        System.DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        int Eflag { get; set; }
        SQLFlagConstants EflagFlag { get; set; }
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        int Job { get; set; }
        SQLFlagConstants JobFlag { get; set; }
        int Lot { get; set; }
        SQLFlagConstants LotFlag { get; set; }
        /// <summary>
        /// Lsc and Fctr are doubles, while Ltyp, Nccl, Part, Prcs and Ptrv are ints. Each type must
        /// match the native field behind its accessor slot.
        /// </summary>
        double Lsc { get; set; }
        SQLFlagConstants LscFlag { get; set; }
        int Ltyp { get; set; }
        SQLFlagConstants LtypFlag { get; set; }
        double Mavl { get; set; }
        SQLFlagConstants MavlFlag { get; set; }
        double Mavlp { get; set; }
        SQLFlagConstants MavlpFlag { get; set; }
        double Mavu { get; set; }
        SQLFlagConstants MavuFlag { get; set; }
        double Mavup { get; set; }
        SQLFlagConstants MavupFlag { get; set; }
        int Nccl { get; set; }
        SQLFlagConstants NcclFlag { get; set; }
        int Part { get; set; }
        SQLFlagConstants PartFlag { get; set; }
        int Prcs { get; set; }
        SQLFlagConstants PrcsFlag { get; set; }
        int Ptrv { get; set; }
        SQLFlagConstants PtrvFlag { get; set; }
        /// <summary>
        /// The order here sets the vtable slots: T1l, T1lp, T1u, T1up, then the T2 group, each
        /// followed by its flag.
        /// </summary>
        double T1l { get; set; }
        SQLFlagConstants T1lFlag { get; set; }
        double T1lp { get; set; }
        SQLFlagConstants T1lpFlag { get; set; }
        double T1u { get; set; }
        SQLFlagConstants T1uFlag { get; set; }
        double T1up { get; set; }
        SQLFlagConstants T1upFlag { get; set; }
        double T2l { get; set; }
        SQLFlagConstants T2lFlag { get; set; }
        double T2lp { get; set; }
        SQLFlagConstants T2lpFlag { get; set; }
        double T2u { get; set; }
        SQLFlagConstants T2uFlag { get; set; }
        double T2up { get; set; }
        SQLFlagConstants T2upFlag { get; set; }
        int Test { get; set; }
        SQLFlagConstants TestFlag { get; set; }
        /// <summary>
        /// Text is the only string field here, marshalled as a BSTR in both directions.
        /// </summary>
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants TextFlag { get; set; }
        System.DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int User { get; set; }
        /// <summary>
        /// UserFlag's accessors are the last slots of the interface.
        /// </summary>
        SQLFlagConstants UserFlag { get; set; }
    }
}
