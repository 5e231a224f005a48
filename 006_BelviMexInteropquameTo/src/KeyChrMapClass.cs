/*
 * Gives .NET a handle on the KeyChrMap COM class. Creating KeyChrMapClass activates the native
 * object, and the runtime forwards calls to it: the extern InternalCall methods have no managed
 * bodies. All state lives in the COM object, and this wrapper holds none.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// The Guid names the COM class that is activated. With ClassInterfaceType.None, no class
    /// interface is generated, and _KeyChrMap and KeyChrMap are the entry points. TypeLibType(2) is
    /// FCanCreate.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(2), Guid("8F6E13B6-AD20-42E6-ACFF-71AAEA7AAE83"), ComImport]
    public class KeyChrMapClass : _KeyChrMap, KeyChrMap
    {
        /// <summary>
        /// IDs here begin at 0x60030016, lower than in the KeyChr siblings, and run to 0x60030025
        /// at LastRec. Each value must stay on its own method, or dispatch calls land on a
        /// different member.
        /// </summary>
        [DispId(0x60030016), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [DispId(0x60030017), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x60030018), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x60030019), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001b), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001d), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [DispId(0x6003001e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take the KeyChrMap interface, so a KeyChrMapClass instance, or any
        /// other object exposing that interface, can be supplied.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] KeyChrMap Value);
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] KeyChrMap Value);
        /// <summary>
        /// Index is passed by value as a 32-bit int, and the bool result comes back from the native
        /// object.
        /// </summary>
        [DispId(0x60030021), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        [DispId(0x60030022), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [DispId(0x60030023), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        [DispId(0x60030024), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        public virtual extern bool LastRec();
    }
}
