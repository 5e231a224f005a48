/*
 * Declares a creatable COM record object whose extern members the runtime forwards to the
 * registered component. Its methods follow the usual order, with DispIds from 1610809370 to
 * 1610809385, the same range as ProfInfClass. Its properties are those of ShftGrpClass, with Shgp
 * replaced by Site and an extra Div pair. CountRec alone carries an explicit property DispId.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// The class <c>SiteInfClass</c> will be used to directly create <c>SiteInfClass</c> objects
    /// </summary>
    [ComImport()]
    [Guid("E132C22E-768A-473F-A2F4-4F7B108E1478")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class SiteInfClass : _SiteInf, SiteInf
    {
        /// <summary>
        /// SiteInfClass shares its ID numbers with ShftDatClass. Check both against the type
        /// library together when regenerating.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Omitting Options passes the zero value of DatabaseAddConstants, because [Optional]
        /// without a default makes C# supply the default.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Options is an int here, so any integer reaches the component unchanged; if omitted, it
        /// is 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Value is typed as the SiteInf interface, matching this class's own record type.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SiteInf Value);
        /// <summary>
        /// AddRec, like UpdateRec, accepts only a SiteInf and passes it as an interface reference,
        /// not as a copy of its fields.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] SiteInf Value);
        /// <summary>
        /// Index is an int passed by value, with no range in the signature; the bool result is the
        /// only answer returned.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        public virtual extern bool GotoRec([In] int Index);
        /// <summary>
        /// FirstRec through LastRec take no arguments, so the position they move lives in this
        /// component instance and is shared by all code holding it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants AbbrFlag { get; set; }
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// CountRec is read-only and returned as a VARIANT boxed into object. Convert the value,
        /// for example with Convert.ToInt32, because its runtime type is the component's choice.
        /// </summary>
        [DispId(1745027072)]
        public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// Crtm, Edtm and Trtm are marshalled as OLE Automation DATE values, a double count of
        /// days, so precision below a millisecond is dropped.
        /// </summary>
        public virtual extern System.DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        /// <summary>
        /// Div and DivFlag have no counterpart in JobGrpClass or ShftGrpClass. Like the other value
        /// properties except Buffer and CountRec, Div is paired with a SQLFlagConstants flag.
        /// </summary>
        public virtual extern int Div { get; set; }
        public virtual extern SQLFlagConstants DivFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern System.DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        public virtual extern double Fctr { get; set; }
        public virtual extern SQLFlagConstants FctrFlag { get; set; }
        /// <summary>
        /// Abbr, Name and Text are marshalled as BSTR, so every get and set converts between a .NET
        /// string and a COM string.
        /// </summary>
        public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants NameFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        /// <summary>
        /// Site and SiteFlag take the place of the Shgp pair in ShftGrpClass.
        /// </summary>
        public virtual extern int Site { get; set; }
        public virtual extern SQLFlagConstants SiteFlag { get; set; }
        public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants TextFlag { get; set; }
        public virtual extern System.DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }
}
