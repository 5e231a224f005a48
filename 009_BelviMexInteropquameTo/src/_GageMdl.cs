/*
 * Declares the COM interface for GageMdl records. It has the same member layout as _GageInf:
 * reset, flags, database add, edit, delete and find, list filling, record update and insert, and
 * navigation by index or position. Only the IID, the DispIds and the record type passed to
 * UpdateRec and AddRec differ.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [TypeLibType(((short)(4304)))]
    [Guid("779D770F-7DB6-47E8-922A-B6B0D8C1BF57")]
    [ComImport()]
    public interface _GageMdl {
        
        /// <summary>
        /// No member uses PreserveSig, so a failing HRESULT is raised as an exception. Each
        /// declared bool is the method's return value, marshaled as a COM VARIANT_BOOL.
        /// </summary>
        [DispId(1610809396)]
        void Clear();
        
        [DispId(1610809397)]
        void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        /// [Optional] lets COM-aware callers leave out Options. [In] means the value is only sent
        /// to the component and is never copied back.
        /// </summary>
        [DispId(1610809398)]
        bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] DatabaseAddConstants Options);
        
        [DispId(1610809399)]
        bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] DatabaseAddConstants Options);
        
        [DispId(1610809400)]
        bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809401)]
        bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809402)]
        bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(1610809403)]
        bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] int Options);
        
        [DispId(1610809404)]
        bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        [DispId(1610809405)]
        void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] GageMdl Value);
        
        [DispId(1610809406)]
        void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] GageMdl Value);
        
        [DispId(1610809407)]
        bool GotoRec([In()] int Index);
        
        [DispId(1610809408)]
        bool FirstRec();
        
        [DispId(1610809409)]
        bool NextRec();
        
        [DispId(1610809410)]
        bool PrevRec();

        [DispId(1610809411)]
        bool LastRec();
    }
}
