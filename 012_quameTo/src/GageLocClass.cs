/*
 * Declares a creatable COM record class so managed code can construct it with new and call its
 * members, which have no managed body; each call is forwarded through the _GageLoc and GageLoc
 * interfaces to the COM object. The members reset state (Clear, InitializeFlags), read through a
 * Database (Find, FillList), copy from another GageLoc (UpdateRec, AddRec), and move between
 * records (GotoRec, FirstRec, NextRec, PrevRec, LastRec). Find and FillList are the only members
 * here that take a Database.
 */
namespace quameTo {
    using System;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// Provides methods and interfaces for the GageLoc Table Record Class
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("DE486BF6-CA9E-4841-9F58-6AB8C2241DB9")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class GageLocClass : _GageLoc, GageLoc {
        
        /// <summary>
        /// The dispatch IDs are specific to this class's interface, running from 0x6001003C for
        /// Clear to 0x60010046 for LastRec, so late-bound callers must use these values for this
        /// class.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x6001003C)]
        public virtual extern void Clear();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x6001003D)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x6001003E)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface), In()] Database DB, [In(), Optional()] int Options);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x6001003F)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface), In()] Database DB, [MarshalAs(UnmanagedType.IDispatch), In()] object ListToFill);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010040)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface), In()] GageLoc Value);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010041)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface), In()] GageLoc Value);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010042)]
        public virtual extern bool GotoRec([In()] int Index);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010043)]
        public virtual extern bool FirstRec();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010044)]
        public virtual extern bool NextRec();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010045)]
        public virtual extern bool PrevRec();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(0x60010046)]
        public virtual extern bool LastRec();
    }
}
