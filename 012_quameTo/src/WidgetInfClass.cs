/*
 * Gives managed code a COM coclass. `new WidgetInfClass()` has the runtime create the COM object
 * registered under the class GUID. Each extern method has no managed body, so every call is
 * forwarded to that object through the _WidgetInf and WidgetInf interfaces. Most of the methods
 * take a Database argument to add, edit, delete, find or list records; the others clear the
 * object, set flags, copy records in or move between records.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Because of ClassInterfaceType.None, no class interface is generated and only the two listed
    /// interfaces are exposed. ComImport together with the GUID ties construction to the registered
    /// COM class, and FCanCreate marks that class as creatable.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), ComImport, Guid("CC690114-FF0D-443C-9CAD-7AB2D22C1B43"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class WidgetInfClass : _WidgetInf, WidgetInf
    {
        /// <summary>
        /// The sixteen methods have consecutive dispatch identifiers, from 0x60030020 for Clear to
        /// 0x6003002f for LastRec. Clear, InitializeFlags, Add, AddBuffer, Edit and Delete come
        /// first in that numbering, which is not the order they are declared in.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        public virtual extern void Clear();
        [DispId(0x60030026), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030027)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030028)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030029)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] WidgetInf Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002a)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] WidgetInf Value);
        [DispId(0x6003002b), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        [DispId(0x6003002c), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [DispId(0x6003002d), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002e)]
        public virtual extern bool PrevRec();
        [DispId(0x6003002f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
        [DispId(0x60030021), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x60030022), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [DispId(0x60030024), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60030025), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
    }
}
