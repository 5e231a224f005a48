/*
 * Exposes a creatable COM class to managed code. Every method and property is an extern stub that
 * the runtime forwards to the COM object registered under the class GUID, so no logic runs in C#.
 * Creating it with new activates that COM object. Calls reach it through the _EmplXtr and EmplXtr
 * interfaces, and DispId values name each member for late-bound callers. No fields are declared,
 * so any state lives in the COM object rather than in this class.
 */
namespace BelviMex.Interop.quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ClassInterfaceType.None means no class interface is generated, so COM and late-bound clients
    /// see only the members of _EmplXtr and EmplXtr. FCanCreate marks the class as creatable
    /// through its GUID.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    [Guid("C4F365AE-3E05-4A3D-8BBE-4CF673988073")]
    [ClassInterface(ClassInterfaceType.None)]
    public class EmplXtrClass : _EmplXtr, EmplXtr {
        /// <summary>
        /// Each DispId must match the dispatch identifier the COM type uses for this member, or
        /// IDispatch calls would reach another member or fail.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809376)]
        public virtual extern void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809377)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        
        /// <summary>
        /// Options carries [Optional] with no default, so a C# caller that omits it passes
        /// default(DatabaseAddConstants), which is 0. DB is passed as a COM interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809378)]
        public virtual extern bool Add([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809379)]
        public virtual extern bool AddBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809380)]
        public virtual extern bool Edit([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809381)]
        public virtual extern bool Delete([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809382)]
        public virtual extern bool DeleteBuffer([In] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809383)]
        public virtual extern bool Find([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [Optional] int Options);
        
        /// <summary>
        /// ListToFill is marshaled as IDispatch, so a managed object passed here reaches the COM
        /// side through a COM-callable wrapper and must be visible to COM.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809384)]
        public virtual extern bool FillList([In] [MarshalAs(UnmanagedType.Interface)] Database DB, [In] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Value is typed as the EmplXtr interface, so another EmplXtrClass instance can be passed
        /// directly.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809385)]
        public virtual extern void UpdateRec([In] [MarshalAs(UnmanagedType.Interface)] EmplXtr Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809386)]
        public virtual extern void AddRec([In] [MarshalAs(UnmanagedType.Interface)] EmplXtr Value);
        
        /// <summary>
        /// The bool results here and in the other methods arrive as COM VARIANT_BOOL values and are
        /// converted to true or false.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809387)]
        public virtual extern bool GotoRec([In] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809388)]
        public virtual extern bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809389)]
        public virtual extern bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809390)]
        public virtual extern bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809391)]
        public virtual extern bool LastRec();

        // The members of the implemented interfaces that this class did not declare.
        [DispId(1745027094)]
        public virtual extern int Empl { get; set; }
        /// <summary>
        /// Every value property here except Xtra has a companion SQLFlagConstants property with the
        /// next DispId, for example Empl at 1745027094 and EmplFlag at 1745027095.
        /// </summary>
        [DispId(1745027095)]
        public virtual extern SQLFlagConstants EmplFlag { get; set; }
        /// <summary>
        /// Str1 crosses the COM boundary as a BSTR when it is read and when it is set.
        /// </summary>
        [DispId(1745027082)]
        public virtual extern string Str1 { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027083)]
        public virtual extern SQLFlagConstants Str1Flag { get; set; }
        [DispId(1745027092)]
        public virtual extern int Typ { get; set; }
        [DispId(1745027093)]
        public virtual extern SQLFlagConstants TypFlag { get; set; }
        [DispId(1745027090)]
        public virtual extern int Var1 { get; set; }
        [DispId(1745027091)]
        public virtual extern SQLFlagConstants Var1Flag { get; set; }
        [DispId(1745027088)]
        public virtual extern int Var2 { get; set; }
        [DispId(1745027089)]
        public virtual extern SQLFlagConstants Var2Flag { get; set; }
        [DispId(1745027100)]
        public virtual extern int Xtra { get; set; }
    }
}
