/*
 * Declares a creatable COM coclass for DetLim records, so managed code can create the object, set
 * or read its fields and call its database methods. Every member is extern with no managed body.
 * The runtime carries each call to the COM object through the interfaces the class lists. Apart
 * from Buffer, each data property has a SQLFlagConstants partner with a Flag suffix, such as Crtm
 * and CrtmFlag.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    // No copy of the type library holds this coclass's ID; the Guid is made up.
    [ComImport]
    [Guid("74C0CB3F-61EC-5E6D-A410-E6D75F880091")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class DetLimClass : _DetLim, DetLim
    {
        /// <summary>
        /// DB crosses as a COM interface pointer, inbound only. If a C# caller omits Options, the
        /// compiler passes default(DatabaseAddConstants), which is 0. The bool result comes back as
        /// a VARIANT_BOOL.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);

        /// <summary>
        /// An omitted Options argument arrives at the COM object as the int 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);

        /// <summary>
        /// Value is typed as the DetLim interface, so any object that implements it can be passed,
        /// including another DetLimClass.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface), In] DetLim Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();

        public virtual extern int Aflag { get; set; }

        public virtual extern SQLFlagConstants AflagFlag { get; set; }

        public virtual extern int Buffer { get; set; }

        /// <summary>
        /// A DateTime crosses as an OLE Automation DATE: a double counting days, whose fractional
        /// part holds the time of day.
        /// </summary>
        public virtual extern DateTime Crtm { get; set; }

        public virtual extern SQLFlagConstants CrtmFlag { get; set; }

        public virtual extern int Dsbl { get; set; }

        public virtual extern SQLFlagConstants DsblFlag { get; set; }

        public virtual extern DateTime Edtm { get; set; }

        public virtual extern SQLFlagConstants EdtmFlag { get; set; }

        public virtual extern int Eflag { get; set; }

        public virtual extern SQLFlagConstants EflagFlag { get; set; }

        public virtual extern int Id { get; set; }

        public virtual extern SQLFlagConstants IdFlag { get; set; }

        public virtual extern double Ldl { get; set; }

        public virtual extern SQLFlagConstants LdlFlag { get; set; }

        public virtual extern int Part { get; set; }

        public virtual extern SQLFlagConstants PartFlag { get; set; }

        public virtual extern int Rfc { get; set; }

        public virtual extern SQLFlagConstants RfcFlag { get; set; }

        public virtual extern int Test { get; set; }

        public virtual extern SQLFlagConstants TestFlag { get; set; }

        public virtual extern DateTime Trtm { get; set; }

        public virtual extern SQLFlagConstants TrtmFlag { get; set; }

        public virtual extern double Udl { get; set; }

        public virtual extern SQLFlagConstants UdlFlag { get; set; }

        public virtual extern int User { get; set; }

        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }
}
