namespace quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Interop class KpiStatView (coclass CoClass interface _KpiStatView) implementation {4D72D9FD-46B1-4269-998E-8CA23C6F91CC}.
    /// </summary>
    [ComImport]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType((short) 2)]
    [Guid("4D72D9FD-46B1-4269-998E-8CA23C6F91CC")]
    public class KpiStatViewClass: _KpiStatView, KpiStatView
    {
        /// <summary>
        /// Dispatch interface Clear
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809368)]
        public virtual extern void Clear();
        
        /// <summary>
        /// Dispatch interface InitializeFlags
        /// </summary>
        /// <param name="Value">
        /// [in] SQLFlagConstants Value
        /// </param>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809369)]
        public virtual extern void InitializeFlags([
            In] SQLFlagConstants Value);
        
        /// <summary>
        /// Dispatch interface Find
        /// </summary>
        /// <param name="DB">
        /// [in] quameTo.Database DB
        /// </param>
        /// <param name="Options">
        /// [in][optional] int Options
        /// </param>
        /// <returns>
        /// VARIANT_BOOL
        /// </returns>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809370)]
        public virtual extern bool Find(
            [In] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In] [Optional] int Options);
        
        /// <summary>
        /// Dispatch interface FillList
        /// </summary>
        /// <param name="DB">
        /// [in] quameTo.Database DB
        /// </param>
        /// <param name="ListToFill">
        /// [in] IDispatch ListToFill
        /// </param>
        /// <returns>
        /// VARIANT_BOOL
        /// </returns>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809371)]
        public virtual extern bool FillList(
            [In] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Dispatch interface UpdateRec
        /// </summary>
        /// <param name="Value">
        /// [in] quameTo.KpiStatView Value
        /// </param>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809372)]
        public virtual extern void UpdateRec(
            [In] [MarshalAs(UnmanagedType.Interface)] KpiStatView Value);
        
        /// <summary>
        /// Dispatch interface AddRec
        /// </summary>
        /// <param name="Value">
        /// [in] quameTo.KpiStatView Value
        /// </param>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809373)]
        public virtual extern void AddRec(
            [In] [MarshalAs(UnmanagedType.Interface)] KpiStatView Value);
        
        /// <summary>
        /// Dispatch interface GotoRec
        /// </summary>
        /// <param name="Index">
        /// [in] int Index
        /// </param>
        /// <returns>
        /// VARIANT_BOOL
        /// </returns>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809374)]
        public virtual extern bool GotoRec([In] int Index);
        
        /// <summary>
        /// Dispatch interface FirstRec
        /// </summary>
        /// <returns>
        /// VARIANT_BOOL
        /// </returns>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809375)]
        public virtual extern bool FirstRec();
        
        /// <summary>
        /// Dispatch interface NextRec
        /// </summary>
        /// <returns>
        /// VARIANT_BOOL
        /// </returns>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809376)]
        public virtual extern bool NextRec();
        
        /// <summary>
        /// Dispatch interface PrevRec
        /// </summary>
        /// <returns>
        /// VARIANT_BOOL
        /// </returns>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809377)]
        public virtual extern bool PrevRec();
        
        /// <summary>
        /// Dispatch interface LastRec
        /// </summary>
        /// <returns>
        /// VARIANT_BOOL
        /// </returns>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809378)]
        public virtual extern bool LastRec();
    }
}
