/*
 * Declares a COM-imported interface for one record type. It covers clearing and flag setup, lookup
 * and list filling against a Database, copy-in from another GageLoc, and navigation; unlike the
 * neighbouring interfaces it has no add, edit or delete methods. Slots follow declaration order.
 */
namespace quameTo {
    
    
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.GuidAttribute("EF7BCDA1-C152-4481-A531-7CF164DA133D")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4304)))]
    public interface _GageLoc {
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809404)]
        void Clear();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809405)]
        void InitializeFlags(SQLFlagConstants Value);
        
        /// <summary>
        /// Options may be omitted in C#, which passes zero. A failing HRESULT from the COM object
        /// arrives as an exception rather than a false result.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809406)]
        bool Find([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.OptionalAttribute()] int Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809407)]
        bool FillList([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809408)]
        void UpdateRec([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] GageLoc Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809409)]
        void AddRec([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] GageLoc Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809410)]
        bool GotoRec(int Index);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809411)]
        bool FirstRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809412)]
        bool NextRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809413)]
        bool PrevRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809414)]
        bool LastRec();
    }
}
