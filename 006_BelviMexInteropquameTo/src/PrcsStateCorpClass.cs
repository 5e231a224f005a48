/*
 * Exposes a creatable COM class with the same method set as PrcsCorpClass. It offers a Database
 * lookup and a list fill, two calls taking another PrcsStateCorp, and bool-returning positioning
 * calls. Like PrcsCorpClass, it declares no Add, Edit or Delete methods here. Calls go straight to
 * the COM object; a failing HRESULT surfaces as a COMException.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// The CLSID used to create the COM object; members are reached only through _PrcsStateCorp and
    /// PrcsStateCorp.
    /// </summary>
    [Guid("B7DB9242-1F99-43D0-BC30-565E2AF85BA0")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    public class PrcsStateCorpClass : _PrcsStateCorp, PrcsStateCorp {
        
        /// <summary>
        /// DispIds here start two above the matching PrcsCorpClass members, and late-bound calls
        /// select members by these exact numbers.
        /// </summary>
        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        
        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        /// Options is an [Optional] int, so a C# caller that leaves it out passes 0.
        /// </summary>
        [DispId(1610809386)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [Optional()] [In()] int Options);
        
        [DispId(1610809387)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Value can be any PrcsStateCorp implementer; it crosses as an interface pointer.
        /// </summary>
        [DispId(1610809388)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] PrcsStateCorp Value);
        
        [DispId(1610809389)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] PrcsStateCorp Value);
        
        [DispId(1610809390)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In()] int Index);
        
        [DispId(1610809391)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        
        [DispId(1610809392)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        
        [DispId(1610809393)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        
        [DispId(1610809394)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }
}
