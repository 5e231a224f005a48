/*
 * Declares a dual COM interface with three integer values, each written and read through explicit
 * set_ and get_ methods, and a Find that takes a Database and returns a bool. No member has a
 * managed body, so every call goes to the COM object.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    [ComImport]
    [Guid("A247AE04-E972-4ECA-A8C5-B970C8A29A6D")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _SPCMailRecipient {
        /// <summary>
        /// Each set_ and get_ pair shares one DispId, as IDispatch ties a property's put and get.
        /// The value goes by reference, so the component can change the caller's variable.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027075)]
        void set_PartID([In, Out] ref int p0);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027075)]
        int get_PartID();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027074)]
        void set_ProcessID([In, Out] ref int p0);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027074)]
        int get_ProcessID();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027073)]
        void set_TestID([In, Out] ref int p0);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(1745027073)]
        int get_TestID();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809348)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database Database);
    }
}
