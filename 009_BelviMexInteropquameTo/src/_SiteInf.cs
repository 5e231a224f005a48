/*
 * Declares a COM-imported interface for a record object that uses the same method set as the other
 * record interfaces in this namespace. The methods cover reset, flag setup, and Database add,
 * edit, delete, find and list filling. They also copy from another SiteInf and navigate records,
 * and properties expose its fields. The interface holds no state; the COM object behind the
 * runtime-callable wrapper owns it and decides any call order.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// This Guid differs from the other interfaces here, so the runtime treats this as a separate
    /// interface even where members match.
    /// </summary>
    [ComImport()]
    [Guid("D343E668-ACF9-4282-8F63-0D099C2F527E")]
    [TypeLibType(((short)(4304)))]
    public interface _SiteInf {
        /// <summary>
        /// The method DispIds here, from 1610809370, are the same as in _ShftDat. Vtable slots
        /// still follow declaration order, so members must keep their places.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        void Clear();
        
        /// <summary>
        /// The single SQLFlagConstants argument has the same type as each per-field Flag property.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        /// Options is marked optional, so callers may leave it out.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// DeleteBuffer takes only the Database and has no options argument.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Options is a plain int whose accepted values are defined by the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// The argument is another SiteInf passed as a COM interface pointer, and the void return
        /// means errors surface only as exceptions.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] SiteInf Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] SiteInf Value);
        
        /// <summary>
        /// The base and range of the index belong to the COM object, and the outcome is reported
        /// only as a bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        bool GotoRec([In()] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants AbbrFlag { get; set; }
        int Buffer { get; set; }
        /// <summary>
        /// CountRec is read-only and returned as a VARIANT.
        /// </summary>
        [DispId(1745027072)]
        object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// Crtm, Edtm and Trtm marshal as OLE Automation DATE values by default.
        /// </summary>
        DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        /// <summary>
        /// Div and Site take the places that Shft and Shgp hold in _ShftDat, and the rest of the
        /// field list matches it.
        /// </summary>
        int Div { get; set; }
        SQLFlagConstants DivFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Fctr is a double and crosses unchanged as a COM double.
        /// </summary>
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        /// <summary>
        /// Name, Abbr and Text are BSTR in both directions.
        /// </summary>
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants NameFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        int Site { get; set; }
        SQLFlagConstants SiteFlag { get; set; }
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants TextFlag { get; set; }
        DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        /// <summary>
        /// User is paired with UserFlag, like every other field except Buffer and CountRec.
        /// </summary>
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }
}
