namespace quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Interop class KeyChrMap (coclass CoClass interface _KeyChrMap) implementation {8F6E13B6-AD20-42E6-ACFF-71AAEA7AAE83}.
    /// </summary>
    [ComImport]
    [Guid("8F6E13B6-AD20-42E6-ACFF-71AAEA7AAE83")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType((short) 2)]
    public class KeyChrMapClass: _KeyChrMap, KeyChrMap
    {
        /// <summary>
        /// Dispatch interface Clear
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809366)]
        public virtual extern void Clear();
        
        /// <summary>
        /// Dispatch interface InitializeFlags
        /// </summary>
        /// <param name="Value">
        /// [in] SQLFlagConstants Value
        /// </param>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809367)]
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
        [DispId(1610809368)]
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
        [DispId(1610809369)]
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
        [DispId(1610809370)]
        public virtual extern bool Edit(
            [In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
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
        [DispId(1610809371)]
        public virtual extern bool Delete(
            [In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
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
        [DispId(1610809372)]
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
        [DispId(1610809373)]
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
        [DispId(1610809374)]
        public virtual extern bool FillList(
            [In] [MarshalAs(UnmanagedType.Interface)] Database DB, 
            [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Dispatch interface UpdateRec
        /// </summary>
        /// <param name="Value">
        /// [in] quameTo.KeyChrMap Value
        /// </param>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809375)]
        public virtual extern void UpdateRec(
            [In] [MarshalAs(UnmanagedType.Interface)] KeyChrMap Value);
        
        /// <summary>
        /// Dispatch interface AddRec
        /// </summary>
        /// <param name="Value">
        /// [in] quameTo.KeyChrMap Value
        /// </param>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809376)]
        public virtual extern void AddRec(
            [In] [MarshalAs(UnmanagedType.Interface)] KeyChrMap Value);
        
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
        [DispId(1610809377)]
        public virtual extern bool GotoRec([In] int Index);
        
        /// <summary>
        /// Dispatch interface FirstRec
        /// </summary>
        /// <returns>
        /// VARIANT_BOOL
        /// </returns>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809378)]
        public virtual extern bool FirstRec();
        
        /// <summary>
        /// Dispatch interface NextRec
        /// </summary>
        /// <returns>
        /// VARIANT_BOOL
        /// </returns>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809379)]
        public virtual extern bool NextRec();
        
        /// <summary>
        /// Dispatch interface PrevRec
        /// </summary>
        /// <returns>
        /// VARIANT_BOOL
        /// </returns>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809380)]
        public virtual extern bool PrevRec();
        
        /// <summary>
        /// Dispatch interface LastRec
        /// </summary>
        /// <returns>
        /// VARIANT_BOOL
        /// </returns>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809381)]
        public virtual extern bool LastRec();
    }
}
