/*
 * Declares the COM interface for GageMov records with the standard Gage member set: reset, flags,
 * database add, edit, delete and find, list filling, record update and insert, and navigation. The
 * Guid and the DispIds, which start at 1610809376 and rise by one per member, bind it to the
 * component.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [TypeLibType(((short)(4304)))]
    [Guid("83FE2AF9-02B1-471E-8761-821DA98AFB3C")]
    [ComImport()]
    public interface _GageMov {
        
        [DispId(1610809376)]
        void Clear();
        
        [DispId(1610809377)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        /// Add and AddBuffer have identical signatures. Nothing declared here tells them apart, so
        /// which one a caller needs depends on the component.
        /// </summary>
        [DispId(1610809378)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] DatabaseAddConstants Options);
        
        [DispId(1610809379)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] DatabaseAddConstants Options);
        
        [DispId(1610809380)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809381)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809382)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Find's Options is an untyped int, unlike the DatabaseAddConstants used by Add, so no
        /// enum type constrains the value passed.
        /// </summary>
        [DispId(1610809383)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] int Options);
        
        [DispId(1610809384)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        [DispId(1610809385)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] GageMov Value);
        
        [DispId(1610809386)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] GageMov Value);
        
        [DispId(1610809387)]
        bool GotoRec([In()] int Index);
        
        [DispId(1610809388)]
        bool FirstRec();
        
        [DispId(1610809389)]
        bool NextRec();
        
        [DispId(1610809390)]
        bool PrevRec();

        [DispId(1610809391)]
        bool LastRec();
    }
}
