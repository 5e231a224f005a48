/*
 * Wraps a COM coclass so managed code can create it with new and call into it. Every member is an
 * extern InternalCall stub that the runtime forwards to the COM object, so the managed class holds
 * no state or fields of its own. Add, AddBuffer, Edit, Delete, DeleteBuffer, Find and FillList
 * each take a Database interface pointer. GotoRec, FirstRec, NextRec, PrevRec and LastRec take no
 * database. AddRec and UpdateRec accept another DselPrgp.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ClassInterfaceType.None means no class interface is generated, so callers reach these
    /// members through _DselPrgp and DselPrgp. FCanCreate marks the coclass as one that can be
    /// instantiated, and the Guid is the CLSID used for that.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), ComImport, Guid("C4ECE534-BEAD-451C-A11A-71B233651587")]
    public class DselPrgpClass : _DselPrgp, DselPrgp
    {
        /// <summary>
        /// Options carries OptionalAttribute, so a C# caller may leave it out, and the enum's
        /// default value of zero is then passed to the COM side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x6003001e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface), In] DselPrgp Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x6003001a), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60030018), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        /// <summary>
        /// ListToFill is passed to the COM side as an IDispatch pointer rather than as a typed
        /// interface, so the callee works with it only through late-bound dispatch.
        /// </summary>
        [DispId(0x6003001c), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        public virtual extern bool FirstRec();
        [DispId(0x6003001b), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x60030023), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
        [DispId(0x60030021), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        [DispId(0x60030014), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [DispId(0x60030022), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [DispId(0x6003001f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        [DispId(0x6003001d), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] DselPrgp Value);
    }
}
