/*
 * Declares the COM interface for a second record object with the same set of calls as the CalDat
 * interface. It differs only in its interface ID, its DispIds and the type that UpdateRec and
 * AddRec accept. The COM object answers every member, and the managed side only marshals arguments
 * and results.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace BelviMex.Interop.quameTo
{
    /// <summary>
    /// CalInf Interface
    /// </summary>
   [TypeLibType(4304)]
   [Guid("09419481-2ece-4c21-ad0a-26a302bde06c")]
   [ComImport()]
    public interface _CalInf
    {
        #region Methods

        /// <summary>
        /// DispIds here begin two below those of the same names in _CalDat, so each method's number
        /// must be kept per interface and never copied across. Late-bound callers dispatch by these
        /// numbers, while early-bound ones use declaration order.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809380)]
        void Clear();
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809381)]
        void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809382)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809383)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809384)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809385)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809386)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// Options is a plain int here rather than an enum; when a C# call leaves it out, it
        /// arrives as 0.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809387)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809388)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec return nothing, so a failure shows only as a COMException raised
        /// from a failing HRESULT.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809389)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] CalInf Value);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809390)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] CalInf Value);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809391)]
        bool GotoRec([In] int Index);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809392)]
        bool FirstRec();
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809393)]
        bool NextRec();
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809394)]
        bool PrevRec();
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809395)]
        bool LastRec();

        #endregion
    }
}
