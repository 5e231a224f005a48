/*
 * Declares five COM-imported classes through which managed code creates and drives objects
 * implemented in an unmanaged component. Each class is marked ComImport with a CLSID Guid, so
 * constructing one with new asks COM to create the object. Every member is an extern InternalCall
 * method with no managed body, and the runtime forwards each call to that COM object. All five
 * expose the same sixteen operations in the same order: clearing and flag setup, add, edit, delete
 * and find against a Database interface, list filling, copying from another object of the same
 * kind, and argument-free navigation. Their dispatch identifiers rise by one per member in
 * declaration order, but the starting value differs between some classes, so a member with the
 * same name can carry different identifiers.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameTo {
    /// <summary>
    /// ClassInterface value 0 is ClassInterfaceType.None, so no class interface is generated and
    /// the members are reached through the implemented interfaces _SmplReqCoTs and SmplReqCoTs.
    /// TypeLibType value 2 is TypeLibTypeFlags.FCanCreate, marking the class as creatable.
    /// </summary>
    [TypeLibType((short)2)]
    [ClassInterface((short)0)]
    [Guid("16964444-C678-4FEB-934E-7B3301277C5B")]
    [ComImport]
    public class SmplReqCoTsClass : _SmplReqCoTs, SmplReqCoTs {
        /// <summary>
        /// Identifiers in this class run from 0x60030018 for Clear to 0x60030027 for LastRec. Each
        /// value is the dispatch identifier late-bound IDispatch callers use for the member, so
        /// editing one sends those calls to a different member.
        /// </summary>
        [DispId(0x60030018)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        /// <summary>
        /// The single SQLFlagConstants value is marked [In], so nothing is written back to the
        /// caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030019)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Database is marshaled as a COM interface pointer, so the argument must be an object
        /// implementing Database. Options is marked [Optional]. The bool comes straight from the
        /// component, with no managed check added.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001A)]
        public virtual extern bool Add([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] DatabaseAddConstants Options);
        /// <summary>
        /// Same signature as Add but its own dispatch identifier, so the component treats the two
        /// as separate members; swapping their DispId values would route late-bound calls to the
        /// other one.
        /// </summary>
        [DispId(0x6003001B)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB, [In][Optional] DatabaseAddConstants Options);
        /// <summary>
        /// Takes only the Database interface, with no options argument, unlike Add and Find.
        /// </summary>
        [DispId(0x6003001C)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface)][In] Database DB);
        [DispId(0x6003001D)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface)][In] Database DB);
        /// <summary>
        /// Pairs with Delete the way AddBuffer pairs with Add: identical parameters, distinct
        /// identifier.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001E)]
        public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB);
        /// <summary>
        /// Options is a plain int here rather than DatabaseAddConstants, so any integer passes
        /// through without enum typing.
        /// </summary>
        [DispId(0x6003001F)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] int Options);
        /// <summary>
        /// ListToFill is typed object but marshaled as IDispatch, so the component receives a
        /// dispatch interface for it and reaches its members late-bound.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030020)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface)][In] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);
        /// <summary>
        /// Takes another object exposing SmplReqCoTs, passed as an interface pointer. With a void
        /// result, a failing HRESULT reaches managed code only as an exception.
        /// </summary>
        [DispId(0x60030021)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] SmplReqCoTs Value);
        [DispId(0x60030022)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface)][In] SmplReqCoTs Value);
        /// <summary>
        /// Index is a plain int with no managed range check before it crosses into the component.
        /// </summary>
        [DispId(0x60030023)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        /// <summary>
        /// The navigation methods take no arguments yet return bool, so any current position they
        /// move is held inside the COM object. Every managed reference to the same object therefore
        /// shares that position.
        /// </summary>
        [DispId(0x60030024)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030025)]
        public virtual extern bool NextRec();
        [DispId(0x60030026)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [DispId(0x60030027)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// Same sixteen members as SmplReqCoTsClass with the same identifiers, 0x60030018 to
    /// 0x60030027, but a different CLSID and interface pair.
    /// </summary>
    [Guid("B9B02CA2-CEA4-4520-8B04-DC319A314B92")]
    [TypeLibType((short)2)]
    [ClassInterface((short)0)]
    [ComImport]
    public class SmplReqCoValClass : _SmplReqCoVal, SmplReqCoVal {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030018)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030019)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Both Database operations here marshal DB as an interface pointer, as in the class above.
        /// Attribute order on a parameter has no effect.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001A)]
        public virtual extern bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001B)]
        public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001C)]
        public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface)][In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001D)]
        public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface)][In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001E)]
        public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB);
        [DispId(0x6003001F)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030020)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface)][In] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);
        /// <summary>
        /// The parameter type is SmplReqCoVal, so passing a SmplReqCoTs object does not compile,
        /// even though the member sets match.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030021)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] SmplReqCoVal Value);
        [DispId(0x60030022)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface)][In] SmplReqCoVal Value);
        /// <summary>
        /// Same identifier as GotoRec in SmplReqCoTsClass, 0x60030023.
        /// </summary>
        [DispId(0x60030023)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        [DispId(0x60030024)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [DispId(0x60030025)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        [DispId(0x60030026)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030027)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// Identifiers here start at 0x60030016, two lower than in the two classes above. For example,
    /// 0x60030018 is Add in this class but Clear in SmplReqCoTsClass, so code invoking by
    /// identifier must use the value for this class.
    /// </summary>
    [TypeLibType((short)2)]
    [ClassInterface((short)0)]
    [Guid("711004A2-4589-4AFA-94F2-3C2AD8337AF6")]
    [ComImport]
    public class SmplReqCoactClass : _SmplReqCoact, SmplReqCoact {
        /// <summary>
        /// Clear starts this class's range at 0x60030016; LastRec ends it at 0x60030025.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030016)]
        public virtual extern void Clear();
        [DispId(0x60030017)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x60030018)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030019)]
        public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001A)]
        public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface)][In] Database DB);
        [DispId(0x6003001B)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001C)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB);
        /// <summary>
        /// Find here is 0x6003001D, while in the two classes above 0x6003001D is Delete.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001D)]
        public virtual extern bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] int Options);
        /// <summary>
        /// The IDispatch marshaling of ListToFill matches the other classes; only the identifier
        /// differs, 0x6003001E instead of 0x60030020.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001E)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface)][In] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);
        /// <summary>
        /// Accepts only SmplReqCoact objects, keeping record copies within this class's interface.
        /// </summary>
        [DispId(0x6003001F)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] SmplReqCoact Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030020)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface)][In] SmplReqCoact Value);
        [DispId(0x60030021)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        [DispId(0x60030022)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030023)]
        public virtual extern bool NextRec();
        [DispId(0x60030024)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030025)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// Identifiers start at 0x6003001E and end at 0x6003002D. 0x6003001E is Clear here but FillList
    /// in SmplReqCoactClass, another case where a number alone does not identify a member.
    /// </summary>
    [Guid("5E782A57-62A1-41FE-8BF8-E2480FC1C945")]
    [ClassInterface((short)0)]
    [TypeLibType((short)2)]
    [ComImport]
    public class SmplReqDescClass : _SmplReqDesc, SmplReqDesc {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001E)]
        public virtual extern void Clear();
        [DispId(0x6003001F)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Add is 0x60030020 here, the same value FillList has in SmplReqCoTsClass.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030020)]
        public virtual extern bool Add([MarshalAs(UnmanagedType.Interface)][In] Database DB, [In][Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030021)]
        public virtual extern bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030022)]
        public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface)][In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030023)]
        public virtual extern bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60030024)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60030025)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030026)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface)][In] Database DB, [MarshalAs(UnmanagedType.IDispatch)][In] object ListToFill);
        /// <summary>
        /// Accepts only SmplReqDesc objects; the interface pointer is passed [In], so the argument
        /// object is read, not replaced.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030027)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] SmplReqDesc Value);
        [DispId(0x60030028)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In][MarshalAs(UnmanagedType.Interface)] SmplReqDesc Value);
        /// <summary>
        /// Index crosses as a plain int, as in every other class; only the identifier changes.
        /// </summary>
        [DispId(0x60030029)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002A)]
        public virtual extern bool FirstRec();
        [DispId(0x6003002B)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002C)]
        public virtual extern bool PrevRec();
        [DispId(0x6003002D)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// Identifiers start at 0x6003002A and end at 0x60030039, the highest range of the five
    /// classes.
    /// </summary>
    [TypeLibType((short)2)]
    [ClassInterface((short)0)]
    [Guid("49E18D33-C6BD-4000-80F9-32B1257207C5")]
    [ComImport]
    public class SmplReqLogClass : _SmplReqLog, SmplReqLog {
        /// <summary>
        /// Clear is 0x6003002A here, the value FirstRec has in SmplReqDescClass.
        /// </summary>
        [DispId(0x6003002A)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002B)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002C)]
        public virtual extern bool Add([MarshalAs(UnmanagedType.Interface)][In] Database DB, [In][Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002D)]
        public virtual extern bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [Optional][In] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002E)]
        public virtual extern bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003002F)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface)][In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030030)]
        public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface)][In] Database DB);
        /// <summary>
        /// Find keeps the int Options parameter shared by all five classes; only the identifier,
        /// 0x60030031, is specific to this class.
        /// </summary>
        [DispId(0x60030031)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface)][In] Database DB, [Optional][In] int Options);
        /// <summary>
        /// ListToFill is again marshaled as IDispatch, so it is handled the same way as in the
        /// other classes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030032)]
        public virtual extern bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [DispId(0x60030033)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface)][In] SmplReqLog Value);
        /// <summary>
        /// Accepts only SmplReqLog objects, so record copies stay within this class's interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030034)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface)][In] SmplReqLog Value);
        /// <summary>
        /// GotoRec is 0x60030035 here. The other navigation members follow it in order, up to
        /// LastRec at 0x60030039.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030035)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030036)]
        public virtual extern bool FirstRec();
        [DispId(0x60030037)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        [DispId(0x60030038)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        /// <summary>
        /// LastRec closes the range. A member added to the component after it would need its
        /// identifier declared here before late-bound callers could reach it by DispId.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030039)]
        public virtual extern bool LastRec();
    }
}
