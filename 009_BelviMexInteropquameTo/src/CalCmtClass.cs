/*
 * Binds the CalCmt object to its COM class. Each member is virtual extern with InternalCall, so
 * the runtime forwards every call to the COM server. The class declares the Database-taking record
 * operations, copies between CalCmt objects and Rec navigation, and all of them run inside the
 * server.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// TypeLibType 2 makes the class creatable by this Guid. ClassInterface 0 means callers reach
    /// it through _CalCmt or CalCmt, not a class interface.
    /// </summary>
    [ComImport, TypeLibType((short)2), ClassInterface((short)0), Guid("9AB21339-EF4A-4D4F-8551-7EA9D00C9350")]
    public class CalCmtClass : _CalCmt, CalCmt
    {
        /// <summary>
        /// The DispIds step by one from Clear to LastRec in the order _CalCmt lists the methods.
        /// Each must agree with the server's type information for dispatch by id to reach the right
        /// member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809362)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809363)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Leaving out Options passes the zero value of DatabaseAddConstants, since [Optional]
        /// gives no other default.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809364)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809365)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809366)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809367)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809368)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809369)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill is marshaled as IDispatch, so the object passed needs to be reachable that
        /// way.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809370)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// The other record is passed as a CalCmt interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809371)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] CalCmt Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809372)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] CalCmt Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809373)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809374)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809375)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809376)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809377)]
        public virtual extern bool LastRec();
    }
}
