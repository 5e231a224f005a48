/*
 * Lets managed code call an unmanaged COM object through the interface whose GUID appears below,
 * and no member has a managed body. Each call is a runtime stub that reaches the object in one of
 * two ways: early-bound through a vtable slot fixed by declaration order, or late-bound through
 * IDispatch by its DispId. The members either take a Database interface and return a bool, take a
 * PartGrp object, take an int index, or take no object at all.
 */
namespace quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The GUID is the interface ID that QueryInterface must match. TypeLibType 0x10d0 is 0x1000 +
    /// 0x80 + 0x40 + 0x10, which is FDispatchable, FNonExtensible, FDual and FHidden, so the
    /// interface is dual.
    /// </summary>
    [ComImport, Guid("22AF2828-004F-4B0B-8A44-B1790EDD8DBF"), TypeLibType((short) 0x10d0)]
    public interface _PartGrp
    {
        /// <summary>
        /// For a dual interface the vtable slots follow declaration order, so inserting, removing
        /// or reordering members misroutes every later early-bound call. The DispIds run
        /// consecutively from 0x60030018.
        /// </summary>
        [DispId(0x60030018), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        [DispId(0x60030019), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// PreserveSig is absent, so a failing HRESULT surfaces as an exception and the bool
        /// crosses as VARIANT_BOOL. A C# caller that omits the optional Options passes its default,
        /// 0.
        /// </summary>
        [DispId(0x6003001a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x6003001b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x6003001c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill is marshaled as an IDispatch pointer, so the callee can reach it only through
        /// late-bound calls.
        /// </summary>
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// This method returns void, so a failing HRESULT turned into an exception is its only
        /// failure signal. Value crosses as a PartGrp interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030021)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] PartGrp Value);
        [DispId(0x60030022), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] PartGrp Value);
        [DispId(0x60030023), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030024)]
        bool FirstRec();
        [DispId(0x60030025), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool NextRec();
        [DispId(0x60030026), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool PrevRec();
        /// <summary>
        /// LastRec holds 0x60030027, which closes a run of 16 IDs from 0x18 to 0x27. Sibling
        /// interfaces use other ranges, so these attributes cannot be copied between them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030027)]
        bool LastRec();
    }
}
