/*
 * Declares a COM-imported interface through which managed code drives a record object that lives
 * outside .NET. Its methods cover resetting the object, setting flags, and add, edit, delete and
 * find calls against a Database. They also fill a list, copy from another SgrpLot, and move
 * between records, and properties expose the record's fields. The interface holds no state of its
 * own, so any required call order is decided by the COM object behind it.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// The Guid must equal the interface ID in the registered type library, or the runtime cannot
    /// obtain this interface from the COM object and the cast fails.
    /// </summary>
    [ComImport()]
    [Guid("1BA22DA5-E26D-4234-9CD8-1B3709E41AA4")]
    [TypeLibType(((short)(4304)))]
    public interface _SgrpLot {
        /// <summary>
        /// Late-bound callers resolve members by DispId, and these rise by one per method from
        /// 1610809362. Members of a COM-imported interface also map to vtable slots in declaration
        /// order, so inserting or moving a member shifts every slot after it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809362)]
        void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809363)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        /// Add and AddBuffer share one shape: the Database goes across as a COM interface pointer,
        /// and Options is marked optional so callers may omit it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809364)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        /// <summary>
        /// ListToFill is marshaled as IDispatch, so any late-bound COM object compiles here; what
        /// it must support is decided by the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] SgrpLot Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] SgrpLot Value);
        
        /// <summary>
        /// The index's base and range are set by the COM object, and like the four calls after it,
        /// the outcome comes back only as a bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        bool GotoRec([In()] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Buffer { get; set; }
        int Clot { get; set; }
        int Part { get; set; }
        int Sgrp { get; set; }
        /// <summary>
        /// Sgrp is the only field with a SQLFlagConstants partner here, and unlike the other
        /// interfaces in this namespace, there is no CountRec property.
        /// </summary>
        SQLFlagConstants SgrpFlag { get; set; }
    }
}
