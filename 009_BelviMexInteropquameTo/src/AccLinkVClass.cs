/*
 * Wraps a COM coclass for managed callers. No method has a managed body, so the runtime forwards
 * every call to the COM object, where all the logic lives.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// new uses this Guid as the CLSID, so construction throws a COMException if that CLSID is not
    /// registered. ClassInterfaceType.None leaves the two implemented interfaces as the only COM
    /// contracts.
    /// </summary>
    [Guid("E0C9EBB1-E52E-4579-A199-078C02B02326")]
    [TypeLibType(2)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    public class AccLinkVClass : _AccLinkV, AccLinkV {
		// Methods ------------------------------------------------------------------
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030026)]
        public virtual extern void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030027)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        /// Options is optional, and a C# caller that omits it passes 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030028)]
        public virtual extern bool Find([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [In(), Optional()] int Options);
        
        /// <summary>
        /// ListToFill is marshalled as an IDispatch pointer, so it must be an object that exposes
        /// IDispatch.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030029)]
        public virtual extern bool FillList([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [In(), MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Takes another AccLinkV as a COM interface pointer, and [In] marshals it in one direction
        /// only.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002A)]
        public virtual extern void UpdateRec([In(), MarshalAs(UnmanagedType.Interface)] AccLinkV Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002B)]
        public virtual extern void AddRec([In(), MarshalAs(UnmanagedType.Interface)] AccLinkV Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002C)]
        public virtual extern bool GotoRec([In()] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002D)]
        public virtual extern bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002E)]
        public virtual extern bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002F)]
        public virtual extern bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030030)]
        public virtual extern bool LastRec();
    }
}
