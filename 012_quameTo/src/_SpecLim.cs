/*
 * Declares a COM-imported dual interface for a record object with the full set of data and
 * navigation calls but no field properties. It sits in the namespace quameTo, not
 * BelviMex.Interop.quameTo, so Database, SQLFlagConstants, DatabaseAddConstants and SpecLim are
 * looked up from quameTo and the global namespace. Calls are forwarded to the COM implementation
 * by vtable slot in declaration order, so the member order must stay as it is.
 */
namespace quameTo
{
    using System;
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Runtime.InteropServices.TypeLibTypeFlags)(4304)))]
    [System.Runtime.InteropServices.GuidAttribute("33699A58-CF06-4B32-B78F-BDE47DAFAD08")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface _SpecLim
    {
        
        /// <summary>
        /// The DispIds run one apart from 1610809418 up to 1610809433 at LastRec; IDispatch callers
        /// reach members by these numbers.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809418)]
        void Clear();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809419)]
        void InitializeFlags([System.Runtime.InteropServices.In()] SQLFlagConstants Value);
        
        /// <summary>
        /// Options carries OptionalAttribute, which marks it optional only in the COM signature;
        /// Database crosses as an interface pointer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809420)]
        bool Add([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809421)]
        bool AddBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809422)]
        bool Edit([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809423)]
        bool Delete([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809424)]
        bool DeleteBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Find takes an int for Options, unlike the DatabaseAddConstants enum that Add and
        /// AddBuffer take.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809425)]
        bool Find([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] int Options);
        
        /// <summary>
        /// ListToFill is marshaled as IDispatch, so the list object must be exposable through
        /// IDispatch.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809426)]
        bool FillList([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// UpdateRec and AddRec take another SpecLim as an interface pointer, resolved in the
        /// quameTo namespace.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809427)]
        void UpdateRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SpecLim Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809428)]
        void AddRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SpecLim Value);
        
        /// <summary>
        /// Index is passed by value as a 32-bit integer, and nothing in this declaration limits its
        /// range.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809429)]
        bool GotoRec([System.Runtime.InteropServices.In()] int Index);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809430)]
        bool FirstRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809431)]
        bool NextRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809432)]
        bool PrevRec();
        
        /// <summary>
        /// LastRec is the last declared member and holds the final vtable slot, so any member added
        /// later must follow it.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809433)]
        bool LastRec();
    }
}
