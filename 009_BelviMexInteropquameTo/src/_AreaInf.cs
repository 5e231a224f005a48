using System;
using System.Runtime.InteropServices;
namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// Dispatch-only interface (TypeLibType 4112 sets the dispatchable and dual flags), so calls
    /// bind by DispId and the member order here does not fix a vtable layout.
    /// </summary>
    [TypeLibType((short)4112), Guid("3DBE5B81-59BF-4844-8760-5A210740F73A")]
    public interface _AreaInf
    {
        /// <summary>
        /// Empties the record fields; call before filling a new record so values from an earlier
        /// one are not carried into Add or Find.
        /// </summary>
        void Clear();
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// VariantBool marshals COM's two-byte VARIANT_BOOL, where -1 is true and 0 is false, into
        /// a .NET bool.
        /// </summary>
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
        /// <summary>
        /// ListToFill goes across as IDispatch, so it must be a COM-visible object the library can
        /// call by name.
        /// </summary>
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Takes another AreaInf of the same type, so the record set is updated from a COM object
        /// and not from plain fields.
        /// </summary>
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] AreaInf Value);
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] AreaInf Value);
        /// <summary>
        /// The cursor methods return a bool for whether the move landed on a record.
        /// </summary>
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
