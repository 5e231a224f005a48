/*
 * Declares a COM interface that the runtime binds to an existing unmanaged object, so each member
 * is only a signature and the work happens on the COM side. Calls pass Database and PartDat
 * interface pointers and flag enums across the boundary, and most members return a bool. GotoRec,
 * FirstRec, NextRec, PrevRec and LastRec take only an index or nothing, so whatever they work on
 * lives in the COM object.
 */
namespace quameTo {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// The Guid must match the interface identifier that the COM server exposes, because with
    /// ComImport the runtime uses it when casting an object to this interface.
    /// </summary>
    [Guid("6BD5C95A-E120-42EE-ADA6-956F26F15EFB")]
    [TypeLibType(4304)]
    [ComImport()]
    public interface _PartDat {
        /// <summary>
        /// Each DispId must match the server's dispatch identifiers, and InternalCall together with
        /// ComImport sends the call to the COM object rather than to a managed body.
        /// </summary>
        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        
        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        /// <summary>
        /// ListToFill is marshaled as an IDispatch pointer, so any COM-visible object can be passed
        /// here without a compile-time type check.
        /// </summary>
        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] PartDat Value);
        
        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] PartDat Value);
        
        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In()] int Index);
        
        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();
        
        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();
        
        [DispId(1610809386)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();
        
        [DispId(1610809387)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }
}
