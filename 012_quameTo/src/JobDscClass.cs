/*
 * Binds the COM coclass JobDscClass so managed code can create it and call it through _JobDsc and
 * JobDsc. No member has a managed body: extern with InternalCall lets the runtime forward each
 * call to the COM object. The record calls come in groups. Most take a Database and return bool.
 * UpdateRec and AddRec take another JobDsc. The navigation calls take at most an index. The
 * properties pair each record value with a SQLFlagConstants flag.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// The Guid is the CLSID the runtime passes to COM when a JobDscClass is constructed.
    /// TypeLibType(2) is the numeric value of TypeLibTypeFlags.FCanCreate. ClassInterfaceType.None
    /// means no extra class interface is generated, so callers reach the members through the two
    /// implemented interfaces.
    /// </summary>
    [Guid("411DCE22-2D8D-496F-90A0-B52C98F9376F"), ClassInterface(ClassInterfaceType.None), TypeLibType(2), ComImport]
    public class JobDscClass : _JobDsc, JobDsc
    {
        /// <summary>
        /// Dispatch ids go up by one per method, from 1610809364 for Clear to 1610809379 for
        /// LastRec. Late-bound callers resolve calls by these numbers, so they have to stay equal
        /// to the ones the type library gives the interface.
        /// </summary>
        [DispId(1610809364)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Clear();

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809365)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Options carries [Optional], so callers may leave it out. DB is marshaled as a COM
        /// interface pointer, and the bool result crosses COM as a VARIANT_BOOL.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809366)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809367)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809368)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809369)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809370)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);

        /// <summary>
        /// ListToFill is typed object but marshaled as IDispatch, so the managed side checks
        /// nothing about it beyond that it can be passed as an automation object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809372)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// UpdateRec and AddRec take another JobDsc interface instead of a Database, so the
        /// argument here is a record object, not a connection.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809373)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] JobDsc Value);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809374)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] JobDsc Value);

        /// <summary>
        /// GotoRec takes an int index. Like the four moves that follow it, it reports back only
        /// through its bool result and takes no Database.
        /// </summary>
        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool GotoRec([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809376)]
        public virtual extern bool FirstRec();

        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809378)]
        public virtual extern bool PrevRec();

        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// Crtm, Edtm and Trtm are DateTime, which COM interop marshals as an OLE DATE by default;
        /// the other record values are int.
        /// </summary>
        public virtual extern DateTime Crtm { get; set; }
        /// <summary>
        /// Each record value has a SQLFlagConstants companion named with a Flag suffix, the same
        /// type InitializeFlags receives. Buffer, above, is the one value here with no flag.
        /// </summary>
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern int Desc { get; set; }
        public virtual extern SQLFlagConstants DescFlag { get; set; }
        public virtual extern int Dsbl { get; set; }
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        public virtual extern int Jbds { get; set; }
        public virtual extern SQLFlagConstants JbdsFlag { get; set; }
        public virtual extern int Job { get; set; }
        public virtual extern SQLFlagConstants JobFlag { get; set; }
        public virtual extern int Rfc { get; set; }
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        public virtual extern DateTime Trtm { get; set; }
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        public virtual extern int User { get; set; }
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }
}
