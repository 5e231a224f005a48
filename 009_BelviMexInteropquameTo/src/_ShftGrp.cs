/*
 * Declares a COM-imported interface for a record object, with methods that reset it, set flags and
 * run Database add, edit, delete, find and list-filling calls. Further methods copy from another
 * ShftGrp and step through records. Properties expose string, int, double and DateTime fields,
 * most with a SQLFlagConstants partner. The COM object holds all state and decides any required
 * call order.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// The runtime requests this exact interface ID from the COM object, so it must match the type
    /// library.
    /// </summary>
    [ComImport()]
    [Guid("D7CF2842-76CF-4679-9C12-D9209987FBB4")]
    [TypeLibType(((short)(4304)))]
    public interface _ShftGrp {
        /// <summary>
        /// Method DispIds start at 1610809368 here, two lower than in _ShftDat, even though the
        /// methods are in the same order. Vtable slots follow declaration order.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        /// DB is passed as a COM interface pointer, and Options is optional.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        /// <summary>
        /// ListToFill crosses as IDispatch, so the interface accepts any late-bound object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// UpdateRec and AddRec take a ShftGrp and return nothing, so failures arrive as exceptions
        /// from the COM call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] ShftGrp Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] ShftGrp Value);
        
        /// <summary>
        /// GotoRec's index range and base are set by the COM object, and the result is only a bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        bool GotoRec([In()] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Apart from lacking Shft and ShftFlag, this property list matches _ShftDat's member for
        /// member. Even so, slot positions after Rfc differ between the two.
        /// </summary>
        SQLFlagConstants AbbrFlag { get; set; }
        int Buffer { get; set; }
        /// <summary>
        /// UnmanagedType.Struct makes the getter return a VARIANT, so the managed type of the value
        /// depends on the COM object.
        /// </summary>
        [DispId(1745027072)]
        object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// The DateTime fields Crtm, Edtm and Trtm marshal as COM DATE values.
        /// </summary>
        DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        /// <summary>
        /// The string properties Abbr, Name and Text marshal as BSTR for both get and set.
        /// </summary>
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants NameFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        /// <summary>
        /// Shgp is the only id-style field here; there is no Shft.
        /// </summary>
        int Shgp { get; set; }
        SQLFlagConstants ShgpFlag { get; set; }
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants TextFlag { get; set; }
        DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        /// <summary>
        /// User has its own UserFlag, like every other field except Buffer and CountRec.
        /// </summary>
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }
}
