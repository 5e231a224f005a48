/*
 * Declares a COM-imported interface for one record type. It offers add, buffered add, edit,
 * delete, buffered delete and find against a Database, list filling, copy-in and record
 * navigation. Calls forward to the COM object through vtable slots in declaration order, so the
 * member order must stay as shown.
 */
namespace quameTo {
    
    
    /// <summary>
    /// The runtime queries the COM object for this GUID when casting to the interface. If the GUID
    /// differs from the object's, the cast throws InvalidCastException.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.GuidAttribute("83FE2AF9-02B1-471E-8761-821DA98AFB3C")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4304)))]
    public interface _GageMov {
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809376)]
        void Clear();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809377)]
        void InitializeFlags(SQLFlagConstants Value);
        
        /// <summary>
        /// Add and AddBuffer share a signature and differ only by name. Omitting Options passes
        /// zero.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809378)]
        bool Add([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.OptionalAttribute()] DatabaseAddConstants Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809379)]
        bool AddBuffer([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.OptionalAttribute()] DatabaseAddConstants Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809380)]
        bool Edit([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809381)]
        bool Delete([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809382)]
        bool DeleteBuffer([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809383)]
        bool Find([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.OptionalAttribute()] int Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809384)]
        bool FillList([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809385)]
        void UpdateRec([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] GageMov Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809386)]
        void AddRec([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] GageMov Value);
        
        /// <summary>
        /// Index is passed as a 32-bit signed integer. Whether indexing starts at zero or one is
        /// decided by the COM object, not by this declaration.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809387)]
        bool GotoRec(int Index);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809388)]
        bool FirstRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809389)]
        bool NextRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809390)]
        bool PrevRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809391)]
        bool LastRec();
    }
}
