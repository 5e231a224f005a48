/*
 * Presents a COM record object as operations plus typed field properties, and the object behind
 * the interface carries out every call. Dates, whole numbers and doubles each have a value
 * property. Every field except Buffer is shadowed by a SQLFlagConstants property, the type that
 * InitializeFlags takes.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// CtrlLim Interface
    /// </summary>
   [TypeLibType(4304)]
   [Guid("511e845c-74f1-4c63-aea6-d1c147d14959")]
   [ComImport()]
    public interface _CtrlLim
    {
        #region Methods

        /// <summary>
        /// The runtime maps calls by declaration order for early binding and by DispId for late
        /// binding. The properties below carry no DispId attribute, so moving one changes its
        /// vtable slot.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809384)]
        void Clear();
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809385)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809386)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809387)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809388)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809389)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809390)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// A C# call that leaves Options out sends 0.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809391)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        /// <summary>
        /// FillList hands ListToFill over as an IDispatch pointer, so the object passed must expose
        /// IDispatch.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809392)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809393)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] CtrlLim Value);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809394)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] CtrlLim Value);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809395)]
        bool GotoRec([In] int Index);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809396)]
        bool FirstRec();
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809397)]
        bool NextRec();
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809398)]
        bool PrevRec();
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809399)]
        bool LastRec();

        #endregion

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Buffer { get; set; }
        /// <summary>
        /// Each property compiles to a getter and a setter, which take consecutive vtable slots
        /// after LastRec in the order written here.
        /// </summary>
        DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Ctrl { get; set; }
        SQLFlagConstants CtrlFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Crtm, Edtm, Eftm, Fntm, Sttm and Trtm cross as OLE Automation DATE values, a double
        /// count of days whose fraction holds the time of day.
        /// </summary>
        DateTime Eftm { get; set; }
        SQLFlagConstants EftmFlag { get; set; }
        /// <summary>
        /// Fctr, Mean, Sp, Spl, Sw and Swl are doubles and cross without conversion.
        /// </summary>
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        DateTime Fntm { get; set; }
        SQLFlagConstants FntmFlag { get; set; }
        double Mean { get; set; }
        SQLFlagConstants MeanFlag { get; set; }
        int Part { get; set; }
        SQLFlagConstants PartFlag { get; set; }
        int Prcs { get; set; }
        SQLFlagConstants PrcsFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        double Sp { get; set; }
        SQLFlagConstants SpFlag { get; set; }
        double Spl { get; set; }
        SQLFlagConstants SplFlag { get; set; }
        DateTime Sttm { get; set; }
        SQLFlagConstants SttmFlag { get; set; }
        double Sw { get; set; }
        SQLFlagConstants SwFlag { get; set; }
        double Swl { get; set; }
        SQLFlagConstants SwlFlag { get; set; }
        int Test { get; set; }
        SQLFlagConstants TestFlag { get; set; }
        DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        /// <summary>
        /// User and UserFlag close the declaration. A member added after them takes the following
        /// slots, while one added higher up shifts them.
        /// </summary>
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }
}
