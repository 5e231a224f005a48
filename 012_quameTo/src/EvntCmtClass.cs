/*
 * Wraps a creatable COM class whose extern methods mirror the record methods of EmplXtrClass. It
 * uses its own DispId range, 1610809364 to 1610809379, and passes EvntCmt values. No logic or
 * fields live here, and the runtime forwards each call to the COM object created from the class
 * GUID. Besides the record methods it exposes DateTime, string and int properties and a read-only
 * indexer keyed by a Database.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// Because ClassInterfaceType.None suppresses a class interface, these members are reached only
    /// through _EvntCmt and EvntCmt.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    [Guid("EF7D0DBD-45C3-44DD-8C17-2313AAC8E72B")]
    [ClassInterface(ClassInterfaceType.None)]
    public class EvntCmtClass : _EvntCmt, EvntCmt {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809364)]
        public virtual extern void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        
        /// <summary>
        /// An omitted Options argument reaches the COM object as 0, the default of
        /// DatabaseAddConstants.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809366)]
        public virtual extern bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        public virtual extern bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809368)]
        public virtual extern bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        public virtual extern bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809370)]
        public virtual extern bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Options is a plain int marked [Optional], so omitting it passes 0, and an enum value
        /// must be cast to int before it is passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809371)]
        public virtual extern bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809372)]
        public virtual extern bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// UpdateRec and AddRec accept any EvntCmt implementation, including another EvntCmtClass
        /// instance.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809373)]
        public virtual extern void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] EvntCmt Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809374)]
        public virtual extern void AddRec([In] [MarshalAs(UnmanagedType.Interface)] EvntCmt Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809375)]
        public virtual extern bool GotoRec([In] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        [DispId(1745027090)]
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// IndexerName("Count") makes this get-only indexer appear to reflection and other .NET
        /// languages as a property named Count that takes a Database, while C# reads it as cmt[db].
        /// The result is marshaled as a VARIANT, so it arrives boxed as object and needs a cast.
        /// </summary>
        [DispId(1745027073)]
        [IndexerName("Count")]
        public virtual extern object this[[In, MarshalAs(UnmanagedType.Interface)] Database DB] { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// DateTime properties are marshaled as COM DATE values, which hold the date and time as a
        /// double.
        /// </summary>
        [DispId(1745027086)]
        public virtual extern DateTime Crtm { get; set; }
        [DispId(1745027084)]
        public virtual extern DateTime Edtm { get; set; }
        /// <summary>
        /// Empl here is a BSTR string, unlike the int Empl of EmplXtrClass, so a value cannot be
        /// copied between the two without conversion.
        /// </summary>
        [DispId(1745027082)]
        public virtual extern string Empl { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Evnt and EvntFlag have the consecutive DispIds 1745027088 and 1745027089. Buffer, Note,
        /// Crtm and Edtm have no Flag property in this class.
        /// </summary>
        [DispId(1745027088)]
        public virtual extern int Evnt { get; set; }
        [DispId(1745027089)]
        public virtual extern SQLFlagConstants EvntFlag { get; set; }
        [DispId(1745027080)]
        public virtual extern string Note { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    }
}
