/*
 * Declares a COM-imported dual interface that, unlike its sibling record interfaces, has no Add,
 * Edit or Delete calls and no field properties. It offers only Clear, flag setup, Find, FillList,
 * record copying and navigation. Calls are forwarded to the COM implementation by vtable slot in
 * declaration order, so the member order must stay as declared.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Runtime.InteropServices.TypeLibTypeFlags)(4304)))]
    [System.Runtime.InteropServices.GuidAttribute("D39978D5-0EA3-4CE1-BD04-4E87910205F7")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface _SmplReqView
    {
        
        /// <summary>
        /// The DispIds run one apart from 1610809390 up to 1610809400 at LastRec; late-bound
        /// callers depend on these exact numbers.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809390)]
        void Clear();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809391)]
        void InitializeFlags([System.Runtime.InteropServices.In()] SQLFlagConstants Value);
        
        /// <summary>
        /// Find takes the Database pointer and an int marked optional only in the COM signature; it
        /// is the one lookup call this interface offers.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809392)]
        bool Find([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] int Options);
        
        /// <summary>
        /// ListToFill is marshaled as IDispatch, so the object passed must be exposable through
        /// IDispatch.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809393)]
        bool FillList([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// UpdateRec and AddRec take another SmplReqView as an interface pointer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809394)]
        void UpdateRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SmplReqView Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809395)]
        void AddRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SmplReqView Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809396)]
        bool GotoRec([System.Runtime.InteropServices.In()] int Index);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809397)]
        bool FirstRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809398)]
        bool NextRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809399)]
        bool PrevRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809400)]
        bool LastRec();
    }
}
