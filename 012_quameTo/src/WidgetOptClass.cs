/*
 * Gives managed code the COM coclass registered under the GUID below, with the same member set as
 * the other record classes. Every extern method is routed by the runtime to the COM object, so no
 * managed logic runs in this class. The Database-taking methods (Add, AddBuffer, Edit, Delete,
 * DeleteBuffer, Find, FillList) return a bool. Clear, InitializeFlags, UpdateRec and AddRec return
 * nothing, and the record-navigation methods return a bool.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport with ClassInterfaceType.None means construction activates the COM class by its
    /// GUID, and only _WidgetOpt and WidgetOpt are exposed.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), Guid("F782A94D-D7FB-41E2-A761-927EF333B507"), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport]
    public class WidgetOptClass : _WidgetOpt, WidgetOpt
    {
        /// <summary>
        /// In this class the dispatch identifiers run from 0x60030018 for Clear to 0x60030027 for
        /// LastRec. That is the same relative order as in WidgetInfClass, eight lower.
        /// </summary>
        [DispId(0x60030018), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [DispId(0x6003001e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] WidgetOpt Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] WidgetOpt Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        public virtual extern bool NextRec();
        [DispId(0x60030026), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [DispId(0x60030027), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
        [DispId(0x60030019), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x6003001a), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x6003001b), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x6003001c), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
    }
}
