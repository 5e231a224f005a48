/*
 * Declares the COM interface for PrcsPartMap records. It has the same Clear, InitializeFlags,
 * Database and record-stepping calls as the other record interfaces here, but no column
 * properties, so no field of the record can be read or written through it. Early-bound calls bind
 * by declaration order and late-bound calls by the listed dispatch ids, so neither may be changed
 * unless the server changes too.
 */
namespace BelviMex.Interop.quameTo
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("EE41B70A-04D6-4E5D-B6E6-3BBC96F10634")]
    [TypeLibType(4304)]
    [ComImport]
    public interface _PrcsPartMap
    {
        /// <summary>
        /// Dispatch ids here start at 0x60030014, four lower than the same calls on _PrcsGrp, so
        /// ids belong to each interface and cannot be copied between them.
        /// </summary>
        [DispId(0x60030014)]
        void Clear();
        [DispId(0x60030015)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x60030016)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x60030017)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x60030018)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60030019)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001a)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001b)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [DispId(0x6003001c)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [DispId(0x6003001d)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] PrcsPartMap Value);
        [DispId(0x6003001e)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] PrcsPartMap Value);
        [DispId(0x6003001f)]
        bool GotoRec([In] int Index);
        [DispId(0x60030020)]
        bool FirstRec();
        [DispId(0x60030021)]
        bool NextRec();
        [DispId(0x60030022)]
        bool PrevRec();
        [DispId(0x60030023)]
        bool LastRec();
    }
}
