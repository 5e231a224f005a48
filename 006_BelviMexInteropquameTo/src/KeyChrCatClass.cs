/*
 * Binds a COM class to .NET, so `new KeyChrCatClass()` creates the native object and the runtime
 * forwards each call below to it instead of running managed code. The class holds no managed
 * state. Callers reach its extern members through the _KeyChrCat and KeyChrCat interfaces, and
 * each member is matched by its dispatch ID.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// The Guid is the class identifier the runtime creates the object from.
    /// ClassInterfaceType.None generates no class interface, so the implemented interfaces are the
    /// only route in. TypeLibType(2) is the FCanCreate flag.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(2), Guid("0F27B18F-6A3F-44CB-A31F-180AFFAF3F0C"), ComImport]
    public class KeyChrCatClass : _KeyChrCat, KeyChrCat
    {
        /// <summary>
        /// Dispatch IDs run without a gap from 0x60030018 here to 0x60030027 at LastRec, which
        /// covers sixteen members. They belong to this class only: Clear in KeyChrDefClass uses
        /// 0x6003001a, so copying an attribute from a sibling would send late-bound calls to the
        /// wrong member.
        /// </summary>
        [DispId(0x60030018), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [DispId(0x60030019), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x6003001a), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x6003001b), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x6003001c), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001d), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [DispId(0x60030021), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] KeyChrCat Value);
        [DispId(0x60030022), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] KeyChrCat Value);
        [DispId(0x60030023), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        public virtual extern bool NextRec();
        [DispId(0x60030026), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030027)]
        public virtual extern bool LastRec();
    }
}
