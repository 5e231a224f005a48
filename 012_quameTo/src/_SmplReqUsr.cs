/*
 * Declares a COM-imported dual interface with the same method set as _SmplReqTestopt: data calls
 * that take a Database pointer, Boolean navigation calls and field properties, here including two
 * DateTime values. Every call is forwarded to the COM implementation. ComImport members bind to
 * vtable slots in declaration order, so the member order here must match the COM type exactly.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Runtime.InteropServices.TypeLibTypeFlags)(4304)))]
    [System.Runtime.InteropServices.GuidAttribute("AD715337-744F-4F59-8A77-2353051BB528")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface _SmplReqUsr
    {
        
        /// <summary>
        /// The DispIds start at 1610809370 here, so a number also used in another interface names a
        /// different member; each value has meaning only within this interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809370)]
        void Clear();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809371)]
        void InitializeFlags([System.Runtime.InteropServices.In()] SQLFlagConstants Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809372)]
        bool Add([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809373)]
        bool AddBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809374)]
        bool Edit([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809375)]
        bool Delete([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809376)]
        bool DeleteBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Options is a plain int here, unlike the DatabaseAddConstants enum that Add and AddBuffer
        /// take.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809377)]
        bool Find([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] int Options);
        
        /// <summary>
        /// ListToFill is marshaled as IDispatch, so the list object must be one the runtime can
        /// expose through IDispatch.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809378)]
        bool FillList([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// UpdateRec and AddRec take another SmplReqUsr as an interface pointer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809379)]
        void UpdateRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SmplReqUsr Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809380)]
        void AddRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SmplReqUsr Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809381)]
        bool GotoRec([System.Runtime.InteropServices.In()] int Index);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809382)]
        bool FirstRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809383)]
        bool NextRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809384)]
        bool PrevRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809385)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Buffer { get; set; }
        int Empl { get; set; }
        /// <summary>
        /// Fntm and Sttm are DateTime, which COM interop marshals as an OLE Automation DATE; that
        /// type has no time zone, so DateTime.Kind is not carried across.
        /// </summary>
        DateTime Fntm { get; set; }
        int Opt { get; set; }
        int Sreq { get; set; }
        /// <summary>
        /// SreqFlag is the only SQLFlagConstants property in this interface and pairs with Sreq.
        /// </summary>
        SQLFlagConstants SreqFlag { get; set; }
        DateTime Sttm { get; set; }
        /// <summary>
        /// Exposed to COM as Count, this read-only indexer takes a Database pointer and returns a
        /// VARIANT unpacked into object.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
        object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
    }
}
