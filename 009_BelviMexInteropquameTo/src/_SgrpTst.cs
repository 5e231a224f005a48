/*
 * Declares the COM-imported interface for a record object whose methods reset it, set flags, and
 * run Database add, edit, delete, find and list-filling calls. Other methods copy from another
 * SgrpTst and walk between records, and properties expose its fields. Calls pass through the
 * runtime-callable wrapper to the COM object, which owns all state.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// A Guid that does not match the type library's interface ID makes the runtime's request for
    /// this interface fail.
    /// </summary>
    [ComImport()]
    [Guid("62C9C7AC-566F-40B7-AD9E-67C643CA2FAB")]
    [TypeLibType(((short)(4304)))]
    public interface _SgrpTst {
        /// <summary>
        /// DispIds are numbered per interface: 1610809374 is Clear here but FirstRec in _SgrpLot,
        /// so a member block cannot be copied between interfaces without renumbering it from the
        /// matching type library.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        void Clear();
        
        /// <summary>
        /// InitializeFlags takes one SQLFlagConstants value, the same type as each per-field Flag
        /// property below.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        /// Options is optional, while DB is a required COM interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Find's Options is a plain int, not DatabaseAddConstants, so any integer compiles; its
        /// meaning is set by the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// UpdateRec and AddRec return void, so a failing HRESULT from the COM object reaches the
        /// caller only as a thrown exception.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] SgrpTst Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] SgrpTst Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        bool GotoRec([In()] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809386)]
        bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809387)]
        bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809388)]
        bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809389)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Buffer { get; set; }
        /// <summary>
        /// Sbno, Sgrp, Test and Tsno each have a Flag partner, while Def, Sn and Val have none.
        /// </summary>
        int Def { get; set; }
        int Sbno { get; set; }
        SQLFlagConstants SbnoFlag { get; set; }
        int Sgrp { get; set; }
        SQLFlagConstants SgrpFlag { get; set; }
        int Sn { get; set; }
        int Test { get; set; }
        SQLFlagConstants TestFlag { get; set; }
        int Tsno { get; set; }
        SQLFlagConstants TsnoFlag { get; set; }
        double Val { get; set; }
        /// <summary>
        /// UnmanagedType.Struct on an object return means a VARIANT, so the managed value is
        /// whatever boxed type the COM object stores. The property is read-only.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027072)]
        object CountRec { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
    }
}
