using System;
using System.Runtime.InteropServices;
namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// Dispatch interface for cache-group records with the same record and cursor methods.
    /// </summary>
    [TypeLibType((short)4112), Guid("03F0123E-6A82-47C9-B2F3-9DBB66CB59B2")]
    public interface _CacGrp
    {
        void Clear();
        void InitializeFlags([In] SQLFlagConstants Value);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Takes a CacGrp, so records of other types cannot be passed here.
        /// </summary>
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] CacGrp Value);
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] CacGrp Value);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool GotoRec([In] int Index);
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool FirstRec();
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool NextRec();
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool PrevRec();
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool LastRec();
    }
}
