/*
 * Declares a COM-imported dual interface for a record object whose fields are integers and three
 * DateTime values, each field except Buffer paired with a SQLFlagConstants property. The data
 * calls take a Database interface pointer, and the navigation calls return a Boolean from the COM
 * side. Every call is forwarded to the COM implementation. The runtime maps members to vtable
 * slots in declaration order, so adding, removing or reordering a member, field properties
 * included, breaks calls to every member after it.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Runtime.InteropServices.TypeLibTypeFlags)(4304)))]
    [System.Runtime.InteropServices.GuidAttribute("2EBDAAAA-76CD-45F3-A487-D605A99D1C06")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface _SpcMail
    {
        
        /// <summary>
        /// The DispIds run one apart from 1610809376 up to 1610809391 at LastRec; late binding
        /// through IDispatch uses these numbers, not the member names.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809376)]
        void Clear();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809377)]
        void InitializeFlags([System.Runtime.InteropServices.In()] SQLFlagConstants Value);
        
        /// <summary>
        /// Options carries OptionalAttribute, which marks it optional only in the COM signature;
        /// Database is passed as an interface pointer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809378)]
        bool Add([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809379)]
        bool AddBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] DatabaseAddConstants Options);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809380)]
        bool Edit([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809381)]
        bool Delete([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809382)]
        bool DeleteBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809383)]
        bool Find([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] int Options);
        
        /// <summary>
        /// ListToFill is marshaled as IDispatch, so the object passed must be exposable through
        /// IDispatch.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809384)]
        bool FillList([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// UpdateRec and AddRec take another SpcMail as an interface pointer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1610809385)]
        void UpdateRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SpcMail Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809386)]
        void AddRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] SpcMail Value);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809387)]
        bool GotoRec([System.Runtime.InteropServices.In()] int Index);
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809388)]
        bool FirstRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809389)]
        bool NextRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809390)]
        bool PrevRec();
        
        [System.Runtime.InteropServices.DispIdAttribute(1610809391)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        int Buffer { get; set; }
        /// <summary>
        /// Buffer above has no flag property; every field from Crtm down has one, named by
        /// appending Flag, which is why the Flag field pairs with FlagFlag.
        /// </summary>
        DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        /// <summary>
        /// Crtm, Edtm and Trtm marshal as OLE Automation DATE values, which carry no DateTimeKind.
        /// </summary>
        DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        int Empl { get; set; }
        SQLFlagConstants EmplFlag { get; set; }
        int Flag { get; set; }
        SQLFlagConstants FlagFlag { get; set; }
        int Mail { get; set; }
        SQLFlagConstants MailFlag { get; set; }
        int Part { get; set; }
        SQLFlagConstants PartFlag { get; set; }
        int Prcs { get; set; }
        SQLFlagConstants PrcsFlag { get; set; }
        int Prgp { get; set; }
        SQLFlagConstants PrgpFlag { get; set; }
        int Ptgp { get; set; }
        SQLFlagConstants PtgpFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        int Test { get; set; }
        SQLFlagConstants TestFlag { get; set; }
        DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int Tsgp { get; set; }
        SQLFlagConstants TsgpFlag { get; set; }
        /// <summary>
        /// User and UserFlag are declared last and so hold the final vtable slots; any new member
        /// has to go after them and must also exist in the COM type.
        /// </summary>
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }
}
