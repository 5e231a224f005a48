/*
 * Declares the dual COM interface that DetLimClass implements and through which its calls reach
 * the COM object. With no InterfaceType attribute, the runtime treats it as dual. Its vtable
 * therefore starts after the IUnknown and IDispatch slots and then follows member declaration
 * order. Inserting, removing or reordering members shifts every later slot and routes calls to the
 * wrong COM method.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    // No copy of the type library holds this interface's ID; the Guid is made up.
    [ComImport]
    [Guid("C325F606-BACD-5B00-A947-DC6FD8A7375C")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _DetLim
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);

        /// <summary>
        /// Value is another DetLim, passed inbound as an interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([MarshalAs(UnmanagedType.Interface), In] DetLim Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();

        /// <summary>
        /// Each property takes a getter slot, then a setter slot. These value and Flag pairs must
        /// keep their order to line up with the COM vtable.
        /// </summary>
        int Aflag { get; set; }

        SQLFlagConstants AflagFlag { get; set; }

        int Buffer { get; set; }

        DateTime Crtm { get; set; }

        SQLFlagConstants CrtmFlag { get; set; }

        int Dsbl { get; set; }

        SQLFlagConstants DsblFlag { get; set; }

        DateTime Edtm { get; set; }

        SQLFlagConstants EdtmFlag { get; set; }

        int Eflag { get; set; }

        SQLFlagConstants EflagFlag { get; set; }

        int Id { get; set; }

        SQLFlagConstants IdFlag { get; set; }

        double Ldl { get; set; }

        SQLFlagConstants LdlFlag { get; set; }

        int Part { get; set; }

        SQLFlagConstants PartFlag { get; set; }

        int Rfc { get; set; }

        SQLFlagConstants RfcFlag { get; set; }

        int Test { get; set; }

        SQLFlagConstants TestFlag { get; set; }

        DateTime Trtm { get; set; }

        SQLFlagConstants TrtmFlag { get; set; }

        double Udl { get; set; }

        SQLFlagConstants UdlFlag { get; set; }

        int User { get; set; }

        SQLFlagConstants UserFlag { get; set; }
    }
}
