/*
 * Wraps a creatable COM coclass, identified by the Guid below, so that methods and properties on
 * this managed class are carried out by the COM object. It has the same record methods as
 * EmplPchClass, working on EmplSec records. It also declares the record's values as extern
 * properties that are read and written through COM. Each stored value except Buffer is paired with
 * a SQLFlagConstants property, and SQLFlagConstants is also the type InitializeFlags takes.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.InteropServices;
    using global::System.Runtime.CompilerServices;
    
    
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("FB797DD8-CC15-4E31-A6DA-75CD7CE62566")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    public class EmplSecClass : _EmplSec, EmplSec {
        
        /// <summary>
        /// The method DispIds start at 1610809376 here and rise by one through LastRec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809376)]
        public virtual extern void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809377)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        /// Options is [Optional], DB crosses as an interface pointer, and the bool is what the COM
        /// method returned.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809378)]
        public virtual extern bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809379)]
        public virtual extern bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809380)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809381)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809382)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809383)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809384)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// UpdateRec and AddRec take another EmplSec by interface pointer. Failures show up only as
        /// exceptions, since nothing is returned.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809385)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplSec Value);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809386)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] EmplSec Value);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809387)]
        public virtual extern bool GotoRec([In()] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809388)]
        public virtual extern bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809389)]
        public virtual extern bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809390)]
        public virtual extern bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809391)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        [DispId(1745027088)]
        public virtual extern DateTime Actm { get; set; }
        /// <summary>
        /// Each value property except Buffer has a companion Flag property of type SQLFlagConstants
        /// whose DispId is one higher. For example, Actm is 1745027088 and ActmFlag is 1745027089.
        /// Keep the pairs matched when adding a value.
        /// </summary>
        [DispId(1745027089)]
        public virtual extern SQLFlagConstants ActmFlag { get; set; }
        /// <summary>
        /// Buffer is the only property with no Flag partner. Its DispId, 1745027102, follows
        /// directly after EmplFlag's 1745027101.
        /// </summary>
        [DispId(1745027102)]
        public virtual extern int Buffer { get; set; }
        [DispId(1745027090)]
        public virtual extern DateTime Chtm { get; set; }
        [DispId(1745027091)]
        public virtual extern SQLFlagConstants ChtmFlag { get; set; }
        /// <summary>
        /// Code and Pwd are strings marshaled as BSTR in both directions, so a null managed string
        /// crosses as a null BSTR.
        /// </summary>
        [DispId(1745027094)]
        public virtual extern string Code { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027095)]
        public virtual extern SQLFlagConstants CodeFlag { get; set; }
        [DispId(1745027098)]
        public virtual extern DateTime Crtm { get; set; }
        [DispId(1745027099)]
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        [DispId(1745027096)]
        public virtual extern DateTime Edtm { get; set; }
        [DispId(1745027097)]
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        [DispId(1745027100)]
        public virtual extern int Empl { get; set; }
        [DispId(1745027101)]
        public virtual extern SQLFlagConstants EmplFlag { get; set; }
        /// <summary>
        /// The DateTime properties cross COM as DATE values.
        /// </summary>
        [DispId(1745027080)]
        public virtual extern DateTime Locked { get; set; }
        [DispId(1745027081)]
        public virtual extern SQLFlagConstants LockedFlag { get; set; }
        [DispId(1745027092)]
        public virtual extern string Pwd { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027093)]
        public virtual extern SQLFlagConstants PwdFlag { get; set; }
        [DispId(1745027084)]
        public virtual extern int Rtry { get; set; }
        [DispId(1745027085)]
        public virtual extern SQLFlagConstants RtryFlag { get; set; }
        [DispId(1745027082)]
        public virtual extern DateTime Rttm { get; set; }
        [DispId(1745027083)]
        public virtual extern SQLFlagConstants RttmFlag { get; set; }
        [DispId(1745027086)]
        public virtual extern int Secu { get; set; }
        [DispId(1745027087)]
        public virtual extern SQLFlagConstants SecuFlag { get; set; }
        /// <summary>
        /// Trtm and TrtmFlag use 1745027120 and 1745027121, well apart from the others. DispIds
        /// need only be unique within the interface, so the gap does no harm.
        /// </summary>
        [DispId(1745027120)]
        public virtual extern DateTime Trtm { get; set; }
        [DispId(1745027121)]
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        /// <summary>
        /// User holds the lowest property DispId, 1745027078. The getter and setter of each
        /// property share one DispId, and COM tells them apart by the property-get and property-put
        /// invoke flags.
        /// </summary>
        [DispId(1745027078)]
        public virtual extern int User { get; set; }
        [DispId(1745027079)]
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }
}
