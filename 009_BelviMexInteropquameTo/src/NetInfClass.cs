/*
 * Wraps the creatable COM object for NetInf records, letting managed code create it with new and
 * call its storage, navigation and field members through _NetInf and NetInf. Every member is
 * extern and forwarded by the runtime, with a failing HRESULT raised as an exception. Each field
 * property except Buffer has a SQLFlagConstants twin with a Flag suffix. Among the properties,
 * only Name, NameFlag and Net carry their own DispIds.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// The Guid is the coclass CLSID, and attribute order makes no difference.
    /// ClassInterfaceType.None leaves only the two interfaces visible.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("884922d3-4f9c-40f7-bd2f-fe3902fd676f")]
    public class NetInfClass : _NetInf, NetInf
    {

        /// <summary>
        /// Method DispIds run from 1610809368 for Clear to 1610809383 for LastRec, the same numbers
        /// MeasTypClass uses. DispIds are scoped to each dispatch interface, so the overlap doesn't
        /// mix the two classes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        public virtual extern void Clear();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Options may be omitted because it is [Optional]. DB crosses as a COM interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        public virtual extern bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        public virtual extern bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        public virtual extern bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);

        /// <summary>
        /// ListToFill must expose IDispatch since it is marshaled that way.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// Takes another NetInf, so values can pass between two NetInf objects.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] NetInf Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern void AddRec([In] [MarshalAs(UnmanagedType.Interface)] NetInf Value);

        /// <summary>
        /// Index crosses as an int with no managed range check, so out-of-range handling is left to
        /// the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern bool GotoRec([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        public virtual extern bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        public virtual extern bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        public virtual extern bool PrevRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants AbbrFlag { get; set; }
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// DateTime properties marshal as COM DATE, a double day count, so sub-millisecond parts
        /// may be lost.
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
        /// Name and NameFlag have the consecutive DispIds 1745027086 and 1745027087, while Net
        /// jumps to 1745027092. Late-bound calls use these exact numbers, so they must match the
        /// COM object's table.
        /// </summary>
        [DispId(1745027086)]
        public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027087)]
        public virtual extern SQLFlagConstants NameFlag { get; set; }
        [DispId(1745027092)]
        public virtual extern int Net { get; set; }
        public virtual extern SQLFlagConstants NetFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        /// <summary>
        /// Text and Abbr cross as BSTR strings, so each get and set copies the string across the
        /// boundary.
        /// </summary>
        public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern SQLFlagConstants TextFlag { get; set; }
        public virtual extern DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }
}
