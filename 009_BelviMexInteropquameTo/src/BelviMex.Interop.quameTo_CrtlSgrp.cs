/*
 * Declares the COM interface for a record object of its own kind, with the same reset, database,
 * copy and navigation calls as the other record interfaces. Managed code supplies no bodies, and
 * every call is forwarded to the COM object.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace BelviMex.Interop.quameTo
{
   /// <summary>
   /// Casting a COM object to this interface asks it for this interface ID, and an object that does
   /// not answer to it makes the cast throw InvalidCastException.
   /// </summary>
   [Guid("72178a54-03ab-4cf9-bdd7-6aa2afb9f003")]
   [TypeLibType(4304)]
   [ComImport()]
    public interface _CtrlSgrp
    {
        #region Methods

        /// <summary>
        /// DispIds here run from 1610809362 through 1610809377, one per method in declaration
        /// order, with no gaps.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809362)]
        void Clear();
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809363)]
        void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Leaving Options out of a C# call sends the enum's zero value.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809364)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809365)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] DatabaseAddConstants Options);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809366)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809367)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809368)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809369)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [Optional, In] int Options);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809370)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec need a CtrlSgrp object as their argument, passed as an interface
        /// pointer rather than a Database.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809371)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] CtrlSgrp Value);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809372)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] CtrlSgrp Value);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809373)]
        bool GotoRec([In] int Index);
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809374)]
        bool FirstRec();
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809375)]
        bool NextRec();
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809376)]
        bool PrevRec();
        [MethodImplAttribute(MethodImplOptions.InternalCall), DispId(1610809377)]
        bool LastRec();

        #endregion
    }
}
