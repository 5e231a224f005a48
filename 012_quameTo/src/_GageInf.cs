/*
 * Declares a COM-imported interface for one record type. It supports clearing, flag setup, add,
 * buffered add, edit, delete, buffered delete and find against a Database, plus list filling,
 * copy-in from another record and navigation. Early-bound calls go through vtable slots in
 * declaration order, so the members must stay in the order shown.
 */
namespace quameTo {
    
    
    /// <summary>
    /// This interface sits in the quameTo namespace, so its unqualified Database, SQLFlagConstants
    /// and GageInf names are looked up from there.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.GuidAttribute("73041403-97CD-4556-9A60-DCFB0EF7CB5E")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4304)))]
    public interface _GageInf {
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809402)]
        void Clear();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809403)]
        void InitializeFlags(SQLFlagConstants Value);
        
        /// <summary>
        /// Add and AddBuffer share a signature, so callers choose between them by name alone.
        /// Omitting Options passes the default of DatabaseAddConstants, zero.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809404)]
        bool Add([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.OptionalAttribute()] DatabaseAddConstants Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809405)]
        bool AddBuffer([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.OptionalAttribute()] DatabaseAddConstants Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809406)]
        bool Edit([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809407)]
        bool Delete([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809408)]
        bool DeleteBuffer([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809409)]
        bool Find([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.OptionalAttribute()] int Options);
        
        /// <summary>
        /// FillList receives the list as an IDispatch pointer, so the list object must expose
        /// IDispatch. A failing HRESULT from the object is raised as an exception.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809410)]
        bool FillList([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809411)]
        void UpdateRec([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] GageInf Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809412)]
        void AddRec([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] GageInf Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809413)]
        bool GotoRec(int Index);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809414)]
        bool FirstRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809415)]
        bool NextRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809416)]
        bool PrevRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809417)]
        bool LastRec();
    }
}
