/*
 * Binds the CacDat record object to its COM class. Every member is virtual extern with
 * InternalCall, so calls go straight to the COM server and no managed body runs. The properties
 * hold field values and a SQLFlagConstants flag for each field. The Database-taking methods, the
 * record copies and the Rec navigation methods work on those values inside the server.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// TypeLibType 2 marks the class as creatable by this Guid. ClassInterface 0 suppresses a class
    /// interface, so access goes through _CacDat or CacDat.
    /// </summary>
    [ComImport, TypeLibType((short)2), ClassInterface((short)0), Guid("440E264A-7C14-41CF-A752-7684AA8A7E25")]
    public class CacDatClass : _CacDat, CacDat
    {
        /// <summary>
        /// The DispIds run one apart from Clear to LastRec, following the order in _CacDat. Each
        /// must equal the server's id for that member, or dispatch by id reaches the wrong member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809370)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809371)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Omitting Options passes the zero value of DatabaseAddConstants, because the parameter is
        /// [Optional] without a default.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809372)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809373)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809374)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809375)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809376)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809377)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill must be usable as an IDispatch pointer, since that is how it is marshaled
        /// despite its object type.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809378)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// The source record travels as a CacDat interface pointer, so any CacDatClass instance can
        /// be passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809379)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] CacDat Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809380)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] CacDat Value);
        /// <summary>
        /// Whether a given Index is accepted is up to the server and shows only in the bool
        /// returned.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809381)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809382)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809383)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809384)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809385)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Fields come in pairs, a value property and a SQLFlagConstants Flag property with the
        /// same stem.
        /// </summary>
        public virtual extern SQLFlagConstants AbbrFlag { get; set; }
        public virtual extern int Buffer { get; set; }
        public virtual extern int Cac { get; set; }
        public virtual extern SQLFlagConstants CacFlag { get; set; }
        public virtual extern int Cagp { get; set; }
        public virtual extern SQLFlagConstants CagpFlag { get; set; }
        /// <summary>
        /// CountRec is read-only and comes back as a VARIANT in an object, so its runtime type
        /// needs checking before use.
        /// </summary>
        [DispId(1745027072)]
        public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// DateTime properties marshal as OLE Automation DATE values.
        /// </summary>
        public virtual extern DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        public virtual extern double Fctr { get; set; }
        public virtual extern SQLFlagConstants FctrFlag { get; set; }
        /// <summary>
        /// String fields are passed as BSTR both ways.
        /// </summary>
        public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants NameFlag { get; set; }
        public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants TextFlag { get; set; }
        public virtual extern DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }
}
