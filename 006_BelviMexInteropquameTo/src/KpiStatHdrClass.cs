/*
 * Imports the KpiStatHdr COM class for managed use. Instantiating KpiStatHdrClass creates the
 * native object, and each extern member is forwarded to it by the CLR interop layer. Behaviour and
 * data live on the COM side, and the wrapper only declares signatures, marshalling and dispatch
 * IDs.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// The attribute order differs from the sibling classes but has no effect. Guid selects the COM
    /// class to activate, TypeLibType(2) marks it creatable, and ClassInterfaceType.None leaves
    /// _KpiStatHdr and KpiStatHdr as the interfaces in use.
    /// </summary>
    [TypeLibType(2), Guid("2084CC2A-12DB-4603-B985-65D9D5D100B0"), ClassInterface(ClassInterfaceType.None), ComImport]
    public class KpiStatHdrClass : _KpiStatHdr, KpiStatHdr
    {
        /// <summary>
        /// Dispatch IDs go from 0x6003000e to 0x6003001d at LastRec, the same range as
        /// KpiStatItemClass. The overlap is harmless, because each ID is resolved only within the
        /// object it is called on.
        /// </summary>
        [DispId(0x6003000e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000f)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options may be left out by C# callers because of [Optional]. DB is sent as a Database
        /// interface pointer.
        /// </summary>
        [DispId(0x60030010), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x60030011), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x60030012), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60030013), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60030014), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [DispId(0x60030016), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Value is typed as the KpiStatHdr interface, which lets a second instance of this class
        /// be passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] KpiStatHdr Value);
        [DispId(0x60030018), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] KpiStatHdr Value);
        [DispId(0x60030019), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        [DispId(0x6003001a), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [DispId(0x6003001b), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        public virtual extern bool PrevRec();
        [DispId(0x6003001d), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }
}
