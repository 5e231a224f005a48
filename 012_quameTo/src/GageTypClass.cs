/*
 * Wraps a creatable COM record class for managed callers: constructing GageTypClass makes the
 * runtime create the COM object by its class GUID, and each extern member, having no managed body,
 * is forwarded through the _GageTyp and GageTyp interfaces. Clear and InitializeFlags reset state,
 * Add, AddBuffer, Edit, Delete and DeleteBuffer write or remove through a Database, Find and
 * FillList read through one, UpdateRec and AddRec take another GageTyp, and the rest move between
 * records. ClassInterfaceType.None means no class interface is generated, so calls go only through
 * the listed interfaces.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// Provides methods and interfaces for the GageTyp Table Record Class
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("4BF9AE89-7F64-4038-AE92-EFC8B7029D79")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class GageTypClass : _GageTyp, GageTyp {
        
        /// <summary>
        /// PreserveSig is not set on any member, so a failing HRESULT from the COM object is raised
        /// as a .NET exception rather than returned to the caller.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010018)]
        public virtual extern void Clear();
        
        /// <summary>
        /// Value is an enum passed by value with In, so anything the COM side does to it stays on
        /// that side.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010019)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        /// Options is Optional, so a C# call such as Add(db) passes default(DatabaseAddConstants),
        /// the enum's zero value; the Database itself is marshaled as a COM interface pointer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x6001001A)]
        public virtual extern bool Add([MarshalAs(UnmanagedType.Interface), In()] Database DB, [In(), Optional()] DatabaseAddConstants Options);
        
        /// <summary>
        /// AddBuffer mirrors Add's parameters exactly, including the optional Options, and differs
        /// only in its dispatch ID and the COM method it reaches.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x6001001B)]
        public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface), In()] Database DB, [In(), Optional()] DatabaseAddConstants Options);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x6001001C)]
        public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface), In()] Database DB);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x6001001D)]
        public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface), In()] Database DB);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x6001001E)]
        public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In()] Database DB);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x6001001F)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface), In()] Database DB, [In(), Optional()] int Options);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010020)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface), In()] Database DB, [MarshalAs(UnmanagedType.IDispatch), In()] object ListToFill);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010021)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface), In()] GageTyp Value);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010022)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface), In()] GageTyp Value);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010023)]
        public virtual extern bool GotoRec([In()] int Index);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010024)]
        public virtual extern bool FirstRec();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010025)]
        public virtual extern bool NextRec();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010026)]
        public virtual extern bool PrevRec();
        
        /// <summary>
        /// Dispatch IDs in this class run from 0x60010018 for Clear to 0x60010027 for LastRec;
        /// late-bound callers that cache them must use this class's values.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010027)]
        public virtual extern bool LastRec();
    }
}
