/*
 * Declares a COM-imported dual interface through which managed code calls an existing COM object;
 * no code runs here, since every member call is forwarded to the COM implementation. The data
 * calls take a Database interface pointer, the navigation calls return a Boolean from the COM
 * side, and the record fields are properties, one of them paired with a SQLFlagConstants value.
 * The runtime binds ComImport members to vtable slots in declaration order, so members must not be
 * reordered, inserted or removed unless the COM type changes the same way.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    
    /// <summary>
    /// The flag value combines the TypeLibTypeFlags for hidden, dual, non-extensible and
    /// dispatchable, so the type can be reached both through its vtable and through IDispatch.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Runtime.InteropServices.TypeLibTypeFlags)(4304)))]
    [System.Runtime.InteropServices.GuidAttribute("6E98754A-E7B6-4550-A2B2-8D476576AFCB")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface _SmplReqTestopt
    {
        
        /// <summary>
        /// The DispIds run one apart from Clear to LastRec; late-bound callers invoke members by
        /// these numbers, so editing one sends IDispatch calls to a different member.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809366)]
        void Clear();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809367)]
        void InitializeFlags([System.Runtime.InteropServices.In()] SQLFlagConstants Value);
        
        /// <summary>
        /// Database crosses as a COM interface pointer; OptionalAttribute on Options only marks the
        /// parameter optional in the COM signature and gives it no default value of its own.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809368)]
        bool Add([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809369)]
        bool AddBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809370)]
        bool Edit([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809371)]
        bool Delete([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809372)]
        bool DeleteBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809373)]
        bool Find([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] int Options);
        
        /// <summary>
        /// ListToFill is marshaled as IDispatch, so the object passed must be one the runtime can
        /// expose through IDispatch.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809374)]
        bool FillList([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// UpdateRec and AddRec take a whole SmplReqTestopt as an interface pointer, not individual
        /// field values.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809375)]
        void UpdateRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SmplReqTestopt Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809376)]
        void AddRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SmplReqTestopt Value);
        
        /// <summary>
        /// Index is passed by value as a 32-bit integer, and nothing in this declaration checks its
        /// range.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809377)]
        bool GotoRec([System.Runtime.InteropServices.In()] int Index);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809378)]
        bool FirstRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809379)]
        bool NextRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809380)]
        bool PrevRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809381)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        string Lstr { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        /// <summary>
        /// Lstr above is marshaled as a BSTR on both get and set; these int properties need no
        /// attribute because a 32-bit int maps directly to its COM type.
        /// </summary>
        int Ndx { get; set; }
        int Sreq_Test { get; set; }
        /// <summary>
        /// Sreq_TestFlag holds a SQLFlagConstants value beside Sreq_Test, the same enum that
        /// InitializeFlags takes.
        /// </summary>
        SQLFlagConstants Sreq_TestFlag { get; set; }
        int Typ { get; set; }
        /// <summary>
        /// IndexerName exposes this read-only indexer to COM as Count; it takes a Database pointer
        /// and returns a VARIANT unpacked into object, so callers must cast or convert the result.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1745027073), System.Runtime.CompilerServices.IndexerName("Count")]
        object this[[System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB] { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] get; }
    }
}
