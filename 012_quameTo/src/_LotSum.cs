/*
 * Declares the COM dual interface to a native LotSum record object. Sixteen methods cover reset,
 * flag setup, Database add, edit, delete, find and list fill, copying from another LotSum, and
 * cursor moves, and read-write record fields follow them. No member has a managed body; calls
 * reach the native object through the runtime's COM interop. Every field except Buffer is followed
 * by a SQLFlagConstants property with the same name plus Flag, so each value and its flag are set
 * and read as a pair on the same object. TypeLibType 4304 is the sum of FHidden, FDual,
 * FNonExtensible and FDispatchable.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// Declaration order here sets the vtable slot order for early-bound calls, so members must not
    /// be reordered, inserted or removed unless the component changes to match. The GUID must equal
    /// the component's interface ID, or the cast from the COM object fails with
    /// InvalidCastException.
    /// </summary>
    [Guid("16EF0018-CE20-4776-9C1B-3CA269EF5F0C")]
    [TypeLibType(4304)]
    [ComImport()]
    public interface _LotSum {
        /// <summary>
        /// Late-bound callers reach each member through its DispId, so every value must match the
        /// component's own number for that member.
        /// </summary>
        [DispId(1610809400)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        
        /// <summary>
        /// 1610809401 is 0x60030039. The method ids run one apart, from Clear at 0x60030038 through
        /// LastRec at 0x60030047, one id per method in declaration order.
        /// </summary>
        [DispId(1610809401)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        [DispId(1610809402)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809403)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809404)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809405)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809406)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809407)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        [DispId(1610809408)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// UpdateRec and AddRec take the LotSum coclass, marshalled as an interface pointer, so the
        /// argument must be an object the interop layer can pass as that coclass's interface.
        /// </summary>
        [DispId(1610809409)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] LotSum Value);
        
        [DispId(1610809410)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] LotSum Value);
        
        [DispId(1610809411)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        
        [DispId(1610809412)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        
        [DispId(1610809413)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        
        [DispId(1610809414)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        [DispId(1610809415)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Buffer { get; set; }
        /// <summary>
        /// The properties follow LastRec, so their get and set accessors take the vtable slots
        /// after it, in the order written here. Buffer, declared first, has no Flag partner.
        /// </summary>
        int Cnt { get; set; }
        SQLFlagConstants CntFlag { get; set; }
        /// <summary>
        /// System.DateTime fields such as Crtm cross COM as an OLE Automation DATE, which keeps no
        /// DateTime kind and has coarser precision than DateTime ticks.
        /// </summary>
        System.DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        System.DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        int Eflag { get; set; }
        SQLFlagConstants EflagFlag { get; set; }
        int Evct { get; set; }
        SQLFlagConstants EvctFlag { get; set; }
        System.DateTime Fntm { get; set; }
        SQLFlagConstants FntmFlag { get; set; }
        int Lot { get; set; }
        SQLFlagConstants LotFlag { get; set; }
        /// <summary>
        /// Fields typed double and int are marshalled by value. Each declared type must match the
        /// native field type behind its slot, or the value read back is wrong.
        /// </summary>
        double Lrl { get; set; }
        SQLFlagConstants LrlFlag { get; set; }
        double Lsl { get; set; }
        SQLFlagConstants LslFlag { get; set; }
        int Ltsm { get; set; }
        SQLFlagConstants LtsmFlag { get; set; }
        double Max { get; set; }
        SQLFlagConstants MaxFlag { get; set; }
        double Mean { get; set; }
        SQLFlagConstants MeanFlag { get; set; }
        double Min { get; set; }
        SQLFlagConstants MinFlag { get; set; }
        int Oor { get; set; }
        SQLFlagConstants OorFlag { get; set; }
        int Oos { get; set; }
        SQLFlagConstants OosFlag { get; set; }
        double Pp { get; set; }
        SQLFlagConstants PpFlag { get; set; }
        double Ppk { get; set; }
        SQLFlagConstants PpkFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        double Sp { get; set; }
        SQLFlagConstants SpFlag { get; set; }
        System.DateTime Sttm { get; set; }
        SQLFlagConstants SttmFlag { get; set; }
        double Tar { get; set; }
        SQLFlagConstants TarFlag { get; set; }
        int Test { get; set; }
        SQLFlagConstants TestFlag { get; set; }
        System.DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        double Url { get; set; }
        SQLFlagConstants UrlFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
        double Usl { get; set; }
        /// <summary>
        /// UslFlag's accessors are the last slots in the interface, so a member added after it
        /// shifts no slot declared above.
        /// </summary>
        SQLFlagConstants UslFlag { get; set; }
    }
}
