/*
 * Declares the managed face of a COM class in which each member is extern and carried out by the
 * COM object created for the class GUID. It offers the common record calls: clearing, flag
 * initialization, bool-returning work against a Database interface, AddRec and UpdateRec that take
 * another CtrlLim, and navigation between records. It also declares the record's field properties.
 * Except for Buffer, each field property has a companion Flag property of type SQLFlagConstants,
 * the type InitializeFlags receives. Missing XML documentation warnings are turned off for the
 * file.
 */
#pragma warning disable 1591

namespace BelviMex.Interop.quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ComImport ties new CtrlLimClass() to the COM class registered under this GUID. TypeLibType 2
    /// marks that class as creatable, and ClassInterface 0 leaves no generated class interface, so
    /// clients call through _CtrlLim and CtrlLim.
    /// </summary>
    [ComImport()]
    [TypeLibType(((short)(2)))]
    [Guid("01A67178-2A0E-47BF-BC17-3E3F748AE31F")]
    [ClassInterface(((short)(0)))]
    public class CtrlLimClass : _CtrlLim, CtrlLim
    {
        /// <summary>
        /// The DispIds go up by one from here to LastRec. They must stay equal to the COM type's
        /// own ids, because IDispatch callers address members by this number.
        /// </summary>
        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        
        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        [DispId(1610809386)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809387)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809388)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809389)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809390)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Here Options is an int rather than DatabaseAddConstants, and its Optional attribute lets
        /// a C# caller omit it, in which case zero is passed.
        /// </summary>
        [DispId(1610809391)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        /// <summary>
        /// The object passed as ListToFill has to expose IDispatch, since that is how it is
        /// marshalled.
        /// </summary>
        [DispId(1610809392)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        [DispId(1610809393)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] CtrlLim Value);
        
        [DispId(1610809394)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] CtrlLim Value);
        
        /// <summary>
        /// Index is forwarded as it is; any range check and the meaning of the bool result lie with
        /// the COM object.
        /// </summary>
        [DispId(1610809395)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In()] int Index);
        
        [DispId(1610809396)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        
        [DispId(1610809397)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        
        [DispId(1610809398)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        
        [DispId(1610809399)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern int Buffer { get; set; }
        public virtual extern DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Ctrl { get; set; }
        public virtual extern SQLFlagConstants CtrlFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Eftm, Fntm and Sttm, like Crtm, Edtm and Trtm, are DateTime values without MarshalAs, so
        /// they cross as OLE DATE values and carry no DateTime Kind.
        /// </summary>
        public virtual extern DateTime Eftm { get; set; }
        public virtual extern SQLFlagConstants EftmFlag { get; set; }
        public virtual extern double Fctr { get; set; }
        public virtual extern SQLFlagConstants FctrFlag { get; set; }
        public virtual extern DateTime Fntm { get; set; }
        public virtual extern SQLFlagConstants FntmFlag { get; set; }
        /// <summary>
        /// Mean, Sp, Spl, Sw, Swl and Fctr are the double-valued fields, and each has its own Flag
        /// property with a separate setter.
        /// </summary>
        public virtual extern double Mean { get; set; }
        public virtual extern SQLFlagConstants MeanFlag { get; set; }
        public virtual extern int Part { get; set; }
        public virtual extern SQLFlagConstants PartFlag { get; set; }
        public virtual extern int Prcs { get; set; }
        public virtual extern SQLFlagConstants PrcsFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        public virtual extern double Sp { get; set; }
        public virtual extern SQLFlagConstants SpFlag { get; set; }
        public virtual extern double Spl { get; set; }
        public virtual extern SQLFlagConstants SplFlag { get; set; }
        public virtual extern DateTime Sttm { get; set; }
        public virtual extern SQLFlagConstants SttmFlag { get; set; }
        public virtual extern double Sw { get; set; }
        public virtual extern SQLFlagConstants SwFlag { get; set; }
        public virtual extern double Swl { get; set; }
        public virtual extern SQLFlagConstants SwlFlag { get; set; }
        public virtual extern int Test { get; set; }
        public virtual extern SQLFlagConstants TestFlag { get; set; }
        public virtual extern DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }
}

#pragma warning restore 1591
