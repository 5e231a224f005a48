/*
 * Wraps a creatable COM class whose record methods match those of EmplXtrClass and EvntCmtClass,
 * using DispIds 1610809390 to 1610809405. Its properties form the widest set in these files. Most
 * properties come in pairs: an int or DateTime value, plus a SQLFlagConstants property whose
 * DispId is one higher. No fields or logic are declared, so all state lives in the COM object
 * reached through the class GUID and the _EvntInf and EvntInf interfaces.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ClassInterfaceType.None leaves _EvntInf and EvntInf as the only views of these members for
    /// COM and late-bound callers.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    [Guid("0C5657F7-0578-446B-8A49-2375CFB77429")]
    [ClassInterface(ClassInterfaceType.None)]
    public class EvntInfClass : _EvntInf, EvntInf {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809390)]
        public virtual extern void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809391)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        
        /// <summary>
        /// Options is optional without a default, so leaving it out sends 0 as the
        /// DatabaseAddConstants value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809392)]
        public virtual extern bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809393)]
        public virtual extern bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809394)]
        public virtual extern bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809395)]
        public virtual extern bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809396)]
        public virtual extern bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// An omitted Options sends 0, and any enum value must be cast to int first.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809397)]
        public virtual extern bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);
        
        /// <summary>
        /// ListToFill crosses as IDispatch, so a managed list object is wrapped for COM before the
        /// call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809398)]
        public virtual extern bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Another EvntInfClass can be passed because it implements EvntInf.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809399)]
        public virtual extern void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] EvntInf Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809400)]
        public virtual extern void AddRec([In] [MarshalAs(UnmanagedType.Interface)] EvntInf Value);
        
        /// <summary>
        /// Index is a plain int passed by value, and the bool result is converted from
        /// VARIANT_BOOL.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809401)]
        public virtual extern bool GotoRec([In] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809402)]
        public virtual extern bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809403)]
        public virtual extern bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809404)]
        public virtual extern bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809405)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        [DispId(1745027092)]
        public virtual extern int Acc { get; set; }
        [DispId(1745027093)]
        public virtual extern SQLFlagConstants AccFlag { get; set; }
        [DispId(1745027090)]
        public virtual extern int Acem { get; set; }
        [DispId(1745027091)]
        public virtual extern SQLFlagConstants AcemFlag { get; set; }
        /// <summary>
        /// Actm, like the other DateTime properties, crosses as a COM DATE. Its flag follows at
        /// DispId 1745027089.
        /// </summary>
        [DispId(1745027088)]
        public virtual extern DateTime Actm { get; set; }
        [DispId(1745027089)]
        public virtual extern SQLFlagConstants ActmFlag { get; set; }
        /// <summary>
        /// Buffer has no Flag companion, unlike most int properties here.
        /// </summary>
        [DispId(1745027116)]
        public virtual extern int Buffer { get; set; }
        [DispId(1745027086)]
        public virtual extern int Cac { get; set; }
        [DispId(1745027087)]
        public virtual extern SQLFlagConstants CacFlag { get; set; }
        [DispId(1745027084)]
        public virtual extern int Caem { get; set; }
        [DispId(1745027085)]
        public virtual extern SQLFlagConstants CaemFlag { get; set; }
        [DispId(1745027082)]
        public virtual extern DateTime Catm { get; set; }
        [DispId(1745027083)]
        public virtual extern SQLFlagConstants CatmFlag { get; set; }
        [DispId(1745027112)]
        public virtual extern DateTime Crtm { get; set; }
        [DispId(1745027113)]
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        /// <summary>
        /// DsblFlag and RfcFlag, at 1745027077 and 1745027075, appear without a matching value
        /// property in this class.
        /// </summary>
        [DispId(1745027077)]
        public virtual extern SQLFlagConstants DsblFlag { get; set; }
        [DispId(1745027110)]
        public virtual extern DateTime Edtm { get; set; }
        [DispId(1745027111)]
        public virtual extern SQLFlagConstants EdtmFlag { get; set; }
        [DispId(1745027104)]
        public virtual extern int Empl { get; set; }
        [DispId(1745027105)]
        public virtual extern SQLFlagConstants EmplFlag { get; set; }
        [DispId(1745027114)]
        public virtual extern int Evnt { get; set; }
        [DispId(1745027115)]
        public virtual extern SQLFlagConstants EvntFlag { get; set; }
        [DispId(1745027102)]
        public virtual extern DateTime Evtm { get; set; }
        [DispId(1745027103)]
        public virtual extern SQLFlagConstants EvtmFlag { get; set; }
        [DispId(1745027080)]
        public virtual extern int Flag { get; set; }
        [DispId(1745027081)]
        public virtual extern SQLFlagConstants FlagFlag { get; set; }
        /// <summary>
        /// Name is marshaled as a BSTR string and has no Flag companion.
        /// </summary>
        [DispId(1745027106)]
        public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027098)]
        public virtual extern int Part { get; set; }
        [DispId(1745027099)]
        public virtual extern SQLFlagConstants PartFlag { get; set; }
        [DispId(1745027100)]
        public virtual extern int Prcs { get; set; }
        [DispId(1745027101)]
        public virtual extern SQLFlagConstants PrcsFlag { get; set; }
        [DispId(1745027075)]
        public virtual extern SQLFlagConstants RfcFlag { get; set; }
        [DispId(1745027094)]
        public virtual extern DateTime Sgtm { get; set; }
        [DispId(1745027095)]
        public virtual extern SQLFlagConstants SgtmFlag { get; set; }
        [DispId(1745027096)]
        public virtual extern int Test { get; set; }
        [DispId(1745027097)]
        public virtual extern SQLFlagConstants TestFlag { get; set; }
        /// <summary>
        /// Trtm and TrtmFlag use DispIds 1745027134 and 1745027135, outside the 1745027075 to
        /// 1745027116 run of the other properties, and they must keep those numbers to match the
        /// COM type.
        /// </summary>
        [DispId(1745027134)]
        public virtual extern DateTime Trtm { get; set; }
        [DispId(1745027135)]
        public virtual extern SQLFlagConstants TrtmFlag { get; set; }
        /// <summary>
        /// Typ is an int, so any enum value stored in it needs a cast.
        /// </summary>
        [DispId(1745027108)]
        public virtual extern int Typ { get; set; }
        [DispId(1745027109)]
        public virtual extern SQLFlagConstants TypFlag { get; set; }
        [DispId(1745027078)]
        public virtual extern int User { get; set; }
        [DispId(1745027079)]
        public virtual extern SQLFlagConstants UserFlag { get; set; }
    }
}
