/*
 * Maps a COM coclass into .NET so that managed code can create it and call its members. Each
 * method is extern and InternalCall, so control passes from the caller through the runtime's COM
 * interop to the unmanaged implementation and back. Database and list objects are handed over as
 * COM interface pointers.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ClassInterfaceType.None stops the runtime from generating a class interface, so COM clients
    /// see only the implemented interfaces.
    /// </summary>
    [Guid("D7D37FA8-2CC8-4304-A725-9828C5D00AE3")]
    [TypeLibType(2)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    public class AnalysisInfClass : _AnalysisInf, AnalysisInf {
		// Methods ------------------------------------------------------------------

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001A)]
        public virtual extern void Clear();
       
        /// <summary>
        /// The flag value is passed by value as the enum's underlying type.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001B)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        /// If a C# caller leaves out Options, 0 is sent for it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001C)]
        public virtual extern bool Add([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [In(), Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001D)]
        public virtual extern bool AddBuffer([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [In(), Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001E)]
        public virtual extern bool Edit([In(), MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001F)]
        public virtual extern bool Delete([In(), MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Takes only DB: unlike Add and AddBuffer, it exposes no options parameter.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030020)]
        public virtual extern bool DeleteBuffer([In(), MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030021)]
        public virtual extern bool Find([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [In(), Optional()] int Options);
        
        /// <summary>
        /// ListToFill is typed object but marshalled as IDispatch, so it must expose IDispatch or
        /// marshalling fails.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030022)]
        public virtual extern bool FillList([In(), MarshalAs(UnmanagedType.Interface)] Database DB, [In(), MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030023)]
        public virtual extern void UpdateRec([In(), MarshalAs(UnmanagedType.Interface)] AnalysisInf Value);
        
        /// <summary>
        /// The record argument is another AnalysisInf, passed in as an interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030024)]
        public virtual extern void AddRec([In(), MarshalAs(UnmanagedType.Interface)] AnalysisInf Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030025)]
        public virtual extern bool GotoRec([In()] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030026)]
        public virtual extern bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030027)]
        public virtual extern bool NextRec();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030028)]
        public virtual extern bool PrevRec();
        
        /// <summary>
        /// Each record-moving method returns the bool from the COM call unchanged, and this class
        /// keeps no cursor of its own.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030029)]
        public virtual extern bool LastRec();
    }
}
