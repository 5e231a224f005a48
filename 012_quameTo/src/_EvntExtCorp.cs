/*
 * Declares an interface through which managed code calls an existing COM object for one kind of
 * record. The object can be cleared, have its flags set, look itself up in a Database, fill a
 * list, take over another record's values through UpdateRec or AddRec, and move between records.
 * The interface holds no state of its own. Early-bound calls reach each member by its position in
 * the declaration, so the member order must not change.
 */
namespace BelviMex.Interop.quameTo {
    
    
    /// <summary>
    /// ComImport with this GUID makes the runtime ask the COM object for exactly this interface
    /// identifier, so a cast fails with InvalidCastException if the object does not support it.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.GuidAttribute("996B3484-283E-42B9-9B43-945F37E0556F")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4304)))]
    public interface _EvntExtCorp {
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809404)]
        void Clear();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809405)]
        void InitializeFlags(SQLFlagConstants Value);
        
        /// <summary>
        /// Options is marked Optional, so C# callers may leave it out and zero is passed. A failing
        /// HRESULT from the object is raised as an exception rather than returned as false.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809406)]
        bool Find([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.OptionalAttribute()] int Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809407)]
        bool FillList([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809408)]
        void UpdateRec([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] EvntExtCorp Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809409)]
        void AddRec([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] EvntExtCorp Value);
        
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
