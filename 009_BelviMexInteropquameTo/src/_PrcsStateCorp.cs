/*
 * Declares the COM interface for PrcsStateCorp records. It has no Add, AddBuffer, Edit, Delete or
 * DeleteBuffer, so through it a Database can only be searched with Find or used to fill a list,
 * and records stepped through.
 */
namespace BelviMex.Interop.quameTo
{
    using System.Runtime.CompilerServices;

    using System.Runtime.InteropServices;

    [TypeLibType(4304)]
    [ComImport, Guid("59FC940A-5FD9-4B2D-95D0-DE8A1A23F1D9")]
    public interface _PrcsStateCorp
    {
        /// <summary>
        /// The dispatch ids here are written in decimal; 1610809384 is 0x60030028.
        /// </summary>
        [DispId(1610809384)]
        void Clear();
        [DispId(1610809385)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(1610809386)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [DispId(1610809387)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [DispId(1610809388)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] PrcsStateCorp Value);
        [DispId(1610809389)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] PrcsStateCorp Value);
        [DispId(1610809390)]
        bool GotoRec([In] int Index);
        [DispId(1610809391)]
        bool FirstRec();
        [DispId(1610809392)]
        bool NextRec();
        [DispId(1610809393)]
        bool PrevRec();
        [DispId(1610809394)]
        bool LastRec();
    }
}
