/*
 * Exposes a creatable COM record class to managed code: new GageMdlClass() has the runtime create
 * the COM object from the class GUID, and each extern method is forwarded to that object through
 * the _GageMdl and GageMdl interfaces. The members reset state, write or remove through a Database
 * (Add, AddBuffer, Edit, Delete, DeleteBuffer), read through a Database (Find, FillList), copy
 * from another GageMdl, and step between records by index or direction. ClassInterfaceType.None
 * means no class interface is generated, so calls reach the object only through the listed
 * interfaces.
 */
namespace quameTo {
    using System;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// Provides methods and interfaces for the GageMdl Table Record Class
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("0F803189-0C9C-486B-A483-944AAB783481")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class GageMdlClass : _GageMdl, GageMdl {
        
        /// <summary>
        /// No PreserveSig is applied to any member, so a failing HRESULT from the COM side becomes
        /// a .NET exception instead of a return value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010034)]
        public virtual extern void Clear();
        
        /// <summary>
        /// The flags enum is passed by value with In, so nothing the COM side does to it flows back
        /// to the caller.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010035)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        /// Options is optional; calling Add(db) from C# supplies default(DatabaseAddConstants), the
        /// enum's zero value. The Database is marshaled as a COM interface pointer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010036)]
        public virtual extern bool Add([MarshalAs(UnmanagedType.Interface), In()] Database DB, [In(), Optional()] DatabaseAddConstants Options);
        
        /// <summary>
        /// AddBuffer has the same parameters as Add, including the optional Options, and differs
        /// only in its dispatch ID and the COM method it reaches.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010037)]
        public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface), In()] Database DB, [In(), Optional()] DatabaseAddConstants Options);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010038)]
        public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface), In()] Database DB);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010039)]
        public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface), In()] Database DB);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x6001003A)]
        public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In()] Database DB);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x6001003B)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface), In()] Database DB, [In(), Optional()] int Options);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x6001003C)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface), In()] Database DB, [MarshalAs(UnmanagedType.IDispatch), In()] object ListToFill);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x6001003D)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface), In()] GageMdl Value);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x6001003E)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface), In()] GageMdl Value);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x6001003F)]
        public virtual extern bool GotoRec([In()] int Index);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010040)]
        public virtual extern bool FirstRec();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010041)]
        public virtual extern bool NextRec();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010042)]
        public virtual extern bool PrevRec();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010043)]
        public virtual extern bool LastRec();
    }
}
