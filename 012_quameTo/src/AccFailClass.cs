/*
 * Wraps a creatable COM class whose extern InternalCall methods forward every call to the COM
 * object: Clear and InitializeFlags return nothing, the database calls take a Database interface,
 * and the Rec methods move among records. The class itself declares methods only and no
 * properties.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace BelviMex.Interop.quameTo
{

    /// <summary>
    /// The Guid is the CLSID that new AccFailClass() uses to create the COM object. ClassInterface
    /// None leaves _AccFail and AccFail as the only ways in.
    /// </summary>
    [Guid("3A294539-21C3-4448-8D32-3D8B704275C8"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), ComImport]
    public class AccFailClass : _AccFail, AccFail
    {
        /// <summary>
        /// These DispIds start two lower than the matching methods of AccDatClass, so a late-bound
        /// caller must look up ids per class and not reuse one across classes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809370)]
        public virtual extern void Clear();
        [DispId(1610809371), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(1610809372), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809373)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(1610809374), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809375)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(1610809376), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Options here is a plain int, unlike the DatabaseAddConstants of Add and AddBuffer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809377)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809378)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec accept only the AccFail interface, so another class's record cannot
        /// be passed.
        /// </summary>
        [DispId(1610809379), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] AccFail Value);
        [DispId(1610809380), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] AccFail Value);
        /// <summary>
        /// GotoRec takes an int index. It and the four navigation methods below return bool.
        /// </summary>
        [DispId(1610809381), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809382)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809383)]
        public virtual extern bool NextRec();
        [DispId(1610809384), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809385)]
        public virtual extern bool LastRec();
    }

}
