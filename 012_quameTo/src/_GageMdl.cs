/*
 * Declares a COM-imported interface for one record type. It offers add, buffered add, edit,
 * delete, buffered delete and find against a Database, plus list filling, copy-in and navigation.
 * Its members hold no state and forward to the COM object. Reordering members changes their vtable
 * slots and breaks early-bound calls.
 */
namespace quameTo {
    
    
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.GuidAttribute("779D770F-7DB6-47E8-922A-B6B0D8C1BF57")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4304)))]
    public interface _GageMdl {
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809396)]
        void Clear();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809397)]
        void InitializeFlags(SQLFlagConstants Value);
        
        /// <summary>
        /// Options is optional for C# callers, and leaving it out sends zero as the
        /// DatabaseAddConstants value. Add and AddBuffer differ only in name.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809398)]
        bool Add([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.OptionalAttribute()] DatabaseAddConstants Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809399)]
        bool AddBuffer([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.OptionalAttribute()] DatabaseAddConstants Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809400)]
        bool Edit([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Delete and DeleteBuffer take only the Database, with no options. Which of them runs is
        /// chosen by name, and a failing HRESULT is raised as an exception.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809401)]
        bool Delete([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809402)]
        bool DeleteBuffer([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809403)]
        bool Find([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.OptionalAttribute()] int Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809404)]
        bool FillList([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// The value is passed as an interface pointer to another GageMdl, so it must be a
        /// COM-backed object that supports that interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809405)]
        void UpdateRec([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] GageMdl Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809406)]
        void AddRec([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] GageMdl Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809407)]
        bool GotoRec(int Index);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809408)]
        bool FirstRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809409)]
        bool NextRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809410)]
        bool PrevRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809411)]
        bool LastRec();
    }
}
