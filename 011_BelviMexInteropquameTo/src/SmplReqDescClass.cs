/*
 * Binds a fourth COM class by GUID. Its extern record methods forward to the COM object like those
 * of the other classes here. It has more properties than any of them, all plain integers except
 * one SQLFlagConstants flag and the Count indexer. Record methods take a Database as a COM
 * interface pointer, and AddRec and UpdateRec take a SmplReqDesc. Any state between calls is held
 * by the COM object.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// The GUID alone selects the native class. Changing it makes new SmplReqDescClass() create
    /// whatever class is registered under the new value.
    /// </summary>
    [ComImport()]
    [Guid("5E782A57-62A1-41FE-8BF8-E2480FC1C945")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class SmplReqDescClass : _SmplReqDesc, SmplReqDesc {
        
        /// <summary>
        /// Method DispIds run from 1610809374 to 1610809389, so each method name has a different ID
        /// here than in the other classes.
        /// </summary>
        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();

        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);

        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);

        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);

        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);

        /// <summary>
        /// Options is an int marked optional in metadata, as in the other classes' Find methods.
        /// Its meaning is left to the COM object.
        /// </summary>
        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);

        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

        /// <summary>
        /// UpdateRec and AddRec accept any object implementing SmplReqDesc, passed as a COM
        /// interface pointer. They return nothing, so only an exception signals failure.
        /// </summary>
        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] SmplReqDesc Value);

        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] SmplReqDesc Value);

        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GotoRec([In()] int Index);

        [DispId(1610809386)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool FirstRec();

        [DispId(1610809387)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool NextRec();

        [DispId(1610809388)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool PrevRec();

        [DispId(1610809389)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        [DispId(1745027100)]
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// The indexer is read-only and is exposed to COM under the name Count. Its VARIANT result
        /// arrives as object and must be cast by the caller.
        /// </summary>
        [DispId(1745027073)]
        [IndexerName("Count")]
        public virtual extern object this[[In, MarshalAs(UnmanagedType.Interface)] Database DB] { [return: MarshalAs(UnmanagedType.Struct)] get; }
        [DispId(1745027084)]
        public virtual extern int Dndx { get; set; }
        [DispId(1745027088)]
        public virtual extern int Group { get; set; }
        /// <summary>
        /// Item is an ordinary int property here, not the indexer. obj.Item and obj[db] are
        /// different members with different DispIds.
        /// </summary>
        [DispId(1745027086)]
        public virtual extern int Item { get; set; }
        /// <summary>
        /// Locked and Required are typed int, not bool, so callers read and write whatever integer
        /// values the COM object uses.
        /// </summary>
        [DispId(1745027080)]
        public virtual extern int Locked { get; set; }
        [DispId(1745027082)]
        public virtual extern int Required { get; set; }
        [DispId(1745027092)]
        public virtual extern int Sreq { get; set; }
        [DispId(1745027093)]
        public virtual extern SQLFlagConstants SreqFlag { get; set; }
        [DispId(1745027090)]
        public virtual extern int Typ { get; set; }
    }
}
