/*
 * Maps the members of a COM class onto managed methods without any managed implementation. The
 * runtime creates the object from the Guid when new is used, and routes every extern call to it by
 * way of the declared interfaces. Database-taking calls, record-to-record calls with another
 * JobOpPrcs, and the navigation calls returning bool all rely on state held inside the COM object.
 * That state, not this class, decides which sequences of calls succeed.
 */
namespace BelviMex.Interop.quameTo
{
    using static System.Diagnostics.Contracts.Contract;

    using System;
    using System.Diagnostics.Contracts;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;


    /// <summary>
    /// The attribute order here differs from the sibling classes, but attribute order has no
    /// effect. The Guid alone decides which COM class is instantiated.
    /// </summary>
    [ComImport]
    [Guid("B925D695-EF8A-462F-BDF9-1F2490D037CC")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class JobOpPrcsClass : _JobOpPrcs, JobOpPrcs
    {
        /// <summary>
        /// Each member is extern with InternalCall, so the runtime dispatches it to the COM object.
        /// Its DispId must stay paired with the same name for IDispatch callers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809364)]
        public virtual extern void Clear();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Database is marshalled as a COM interface. Options carries the Optional attribute, so C#
        /// callers can omit it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        public virtual extern bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        public virtual extern bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        public virtual extern bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        public virtual extern bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        public virtual extern bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// This Options is an int rather than DatabaseAddConstants, so no enum range applies on the
        /// managed side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        public virtual extern bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);

        /// <summary>
        /// ListToFill is declared object but marshalled as IDispatch, so the value passed must
        /// support late binding.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        public virtual extern bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// The parameter uses the JobOpPrcs interface that this class itself implements, so a
        /// JobOpPrcsClass instance fits here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] JobOpPrcs Value);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern void AddRec([In] [MarshalAs(UnmanagedType.Interface)] JobOpPrcs Value);

        /// <summary>
        /// No range check is done here, and Index reaches the COM object unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern bool GotoRec([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern bool FirstRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern bool PrevRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern bool LastRec();
    }
}
