/*
 * Declares a COM interface that .NET code uses to call into an external component. It covers
 * resetting and flag setup, add, edit, delete and find operations that each take a Database,
 * filling a list, adding or updating records with GageInf objects, and moving between records by
 * index or position. Calls go through the component's vtable, so the runtime relies on member
 * order rather than on names.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    /// <summary>
    /// ComImport together with this Guid makes the runtime request that exact IID from the COM
    /// object on a cast, so the Guid must match the component's type library.
    /// </summary>
    [TypeLibType(((short)(4304)))]
    [Guid("73041403-97CD-4556-9A60-DCFB0EF7CB5E")]
    [ComImport()]
    public interface _GageInf {
        
        /// <summary>
        /// Members bind by their position in the declaration, so adding, removing or reordering one
        /// shifts every later slot. The DispIds rise by one in the same order for late-bound
        /// callers.
        /// </summary>
        [DispId(1610809402)]
        void Clear();
        
        [DispId(1610809403)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        [DispId(1610809404)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] DatabaseAddConstants Options);
        
        [DispId(1610809405)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] DatabaseAddConstants Options);
        
        [DispId(1610809406)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809407)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809408)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Options here is a plain int, while Add and AddBuffer take DatabaseAddConstants.
        /// </summary>
        [DispId(1610809409)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] int Options);
        
        [DispId(1610809410)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [DispId(1610809411)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] GageInf Value);
        
        [DispId(1610809412)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] GageInf Value);
        
        [DispId(1610809413)]
        bool GotoRec([In()] int Index);
        
        [DispId(1610809414)]
        bool FirstRec();
        
        [DispId(1610809415)]
        bool NextRec();
        
        [DispId(1610809416)]
        bool PrevRec();

        [DispId(1610809417)]
        bool LastRec();
    }
}
