/*
 * Declares the COM dual interface to a native MeasTyp record object. It has the same sixteen
 * method names and signatures as the other record interfaces here, and a shorter field list that
 * includes three string fields. The runtime forwards each method to the native object. The
 * properties come after the methods and pair each field except Buffer with a SQLFlagConstants flag
 * property. The member set matches _NetInf's, except that Mtyp stands where _NetInf has Net,
 * declared in a different position.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// This interface has the same member layout as _LotSum but its own GUID and DispIds. A call
    /// must go through the matching interface and cannot be carried across from another.
    /// </summary>
    [Guid("5E771AAE-C58A-4CAD-A552-078A3C3E8627")]
    [TypeLibType(4304)]
    [ComImport()]
    public interface _MeasTyp {
        /// <summary>
        /// DispIds here start at a different base than those in _LotSum and overlap the ones in
        /// _NetInf. They only have meaning inside their own interface.
        /// </summary>
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        
        /// <summary>
        /// 1610809369 is 0x60030019. Clear through LastRec here span 0x60030018 to 0x60030027, the
        /// same range _AnalysisOpt lists for its own methods, so an id alone does not say which
        /// interface it came from.
        /// </summary>
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// The argument is a MeasTyp coclass instance passed as an interface pointer, not an
        /// _MeasTyp reference.
        /// </summary>
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] MeasTyp Value);
        
        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] MeasTyp Value);
        
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        
        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        
        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        
        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants AbbrFlag { get; set; }
        /// <summary>
        /// Buffer is the one field here with no Flag partner.
        /// </summary>
        int Buffer { get; set; }
        /// <summary>
        /// Crtm, Edtm and Trtm are DateTime values that cross COM as OLE Automation DATE.
        /// </summary>
        System.DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        System.DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        int Mtyp { get; set; }
        SQLFlagConstants MtypFlag { get; set; }
        /// <summary>
        /// Name, like Abbr and Text, is marshalled as a BSTR in both directions. The native side
        /// allocates a returned string, and the interop layer frees it after copying it into a
        /// managed string.
        /// </summary>
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants NameFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants TextFlag { get; set; }
        System.DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        /// <summary>
        /// User and UserFlag are the final accessors, taking the last vtable slots.
        /// </summary>
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }
}
