namespace quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Interop class KpiStatHdr (coclass CoClass interface _KpiStatHdr) implementation {2084CC2A-12DB-4603-B985-65D9D5D100B0}.
    /// </summary>
    [ComImport]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("2084CC2A-12DB-4603-B985-65D9D5D100B0")]
    [TypeLibType((short) 2)]
    public class KpiStatHdrClass: _KpiStatHdr, KpiStatHdr
    {
        /// <summary>
        /// Dispatch interface Clear
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809358)]
        public virtual extern void Clear();
        
        /// <summary>
        /// Dispatch interface InitializeFlags
        /// </summary>
        /// <param name="Value">
        /// [in] SQLFlagConstants Value
        /// </param>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809359)]
        public virtual extern void InitializeFlags([
            In] SQLFlagConstants Value);
        
        /// <summary>
        /// Dispatch interface Add
        /// </summary>
        /// <param name="DB">
        /// [in] quameTo.Database DB
        /// </param>
        /// <param name="Options">
        /// [in][optional] DatabaseAddConstants Options
        /// </param>
        /// <returns>
        /// VARIANT_BOOL
        /// </returns>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809360)]
        public virtual extern bool Add(
            [In] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In] [Optional] DatabaseAddConstants Options);
        
        /// <summary>
        /// Dispatch interface AddBuffer
        /// </summary>
        /// <param name="DB">
        /// [in] quameTo.Database DB
        /// </param>
        /// <param name="Options">
        /// [in][optional] DatabaseAddConstants Options
        /// </param>
        /// <returns>
        /// VARIANT_BOOL
        /// </returns>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809361)]
        public virtual extern bool AddBuffer(
            [In] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In] [Optional] DatabaseAddConstants Options);
        
        /// <summary>
        /// Dispatch interface Edit
        /// </summary>
        /// <param name="DB">
        /// [in] quameTo.Database DB
        /// </param>
        /// <returns>
        /// VARIANT_BOOL
        /// </returns>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809362)]
        public virtual extern bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Dispatch interface Delete
        /// </summary>
        /// <param name="DB">
        /// [in] quameTo.Database DB
        /// </param>
        /// <returns>
        /// VARIANT_BOOL
        /// </returns>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809363)]
        public virtual extern bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Dispatch interface DeleteBuffer
        /// </summary>
        /// <param name="DB">
        /// [in] quameTo.Database DB
        /// </param>
        /// <returns>
        /// VARIANT_BOOL
        /// </returns>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809364)]
        public virtual extern bool DeleteBuffer(
            [In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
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
        [DispId(1610809365)]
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
        [DispId(1610809366)]
        public virtual extern bool FillList(
            [In] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Dispatch interface UpdateRec
        /// </summary>
        /// <param name="Value">
        /// [in] quameTo.KpiStatHdr Value
        /// </param>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809367)]
        public virtual extern void UpdateRec(
            [In] [MarshalAs(UnmanagedType.Interface)] KpiStatHdr Value);
        
        /// <summary>
        /// Dispatch interface AddRec
        /// </summary>
        /// <param name="Value">
        /// [in] quameTo.KpiStatHdr Value
        /// </param>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809368)]
        public virtual extern void AddRec(
            [In] [MarshalAs(UnmanagedType.Interface)] KpiStatHdr Value);
        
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
        [DispId(1610809369)]
        public virtual extern bool GotoRec([In] int Index);
        
        /// <summary>
        /// Dispatch interface FirstRec
        /// </summary>
        /// <returns>
        /// VARIANT_BOOL
        /// </returns>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809370)]
        public virtual extern bool FirstRec();
        
        /// <summary>
        /// Dispatch interface NextRec
        /// </summary>
        /// <returns>
        /// VARIANT_BOOL
        /// </returns>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809371)]
        public virtual extern bool NextRec();
        
        /// <summary>
        /// Dispatch interface PrevRec
        /// </summary>
        /// <returns>
        /// VARIANT_BOOL
        /// </returns>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809372)]
        public virtual extern bool PrevRec();
        
        /// <summary>
        /// Dispatch interface LastRec
        /// </summary>
        /// <returns>
        /// VARIANT_BOOL
        /// </returns>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809373)]
        public virtual extern bool LastRec();
    }
}
