/*
 * Declares a COM interface that, unlike the other Gage interfaces in this namespace, has no Add,
 * AddBuffer, Edit, Delete or DeleteBuffer members. It offers reset, flag setup, find, list
 * filling, record update and insert with GageLoc objects, and navigation.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [TypeLibType(((short)(4304)))]
    [Guid("EF7BCDA1-C152-4481-A531-7CF164DA133D")]
    [ComImport()]
    public interface _GageLoc {
        
        [DispId(1610809404)]
        void Clear();
        
        [DispId(1610809405)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        [DispId(1610809406)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] int Options);
        
        /// <summary>
        /// ListToFill is passed as an IDispatch pointer, so whatever object is given must be
        /// reachable through IDispatch.
        /// </summary>
        [DispId(1610809407)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        [DispId(1610809408)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] GageLoc Value);
        
        [DispId(1610809409)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] GageLoc Value);
        
        [DispId(1610809410)]
        bool GotoRec([In()] int Index);
        
        [DispId(1610809411)]
        bool FirstRec();
        
        [DispId(1610809412)]
        bool NextRec();
        
        [DispId(1610809413)]
        bool PrevRec();

        [DispId(1610809414)]
        bool LastRec();
    }
}
