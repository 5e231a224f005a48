#pragma warning disable CS1591

namespace quameTo {
    
    
    /// <summary>
    /// The Guid is the interface ID the runtime asks for in QueryInterface when a COM object is
    /// cast to this type, so changing it makes that cast fail. There is no InterfaceTypeAttribute,
    /// so the interface gets the default dual layout, and calls bind through the vtable in
    /// declaration order. Reordering, inserting or removing methods therefore shifts every later
    /// slot and sends calls to the wrong native method. The DispIds run from 1610809370 for Clear
    /// to 1610809385 for LastRec: sixteen methods, one ID each, in order.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4304)))]
    [System.Runtime.InteropServices.GuidAttribute("F53DD2AF-868E-460A-ACB4-6E804419E738")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface _CacDat {
        
        /// <summary>
        /// Clear takes no arguments. Like InitializeFlags, UpdateRec, AddRec and the five
        /// navigation methods, it needs no Database, so it can only act on state the COM object
        /// already holds.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809370)]
        void Clear();
        
        /// <summary>
        /// The enum is passed by value as its underlying integer. On a by-value parameter, In only
        /// restates the default direction, so nothing the callee does to it comes back.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809371)]
        void InitializeFlags([System.Runtime.InteropServices.In()] quameTo.SQLFlagConstants Value);
        
        /// <summary>
        /// DB goes across as a COM interface pointer to the same object, not a copy. Options
        /// carries OptionalAttribute, so a C# caller may leave it out, and then the enum's zero
        /// value is passed. With no PreserveSig, a failing HRESULT is turned into an exception, and
        /// the bool is the method's out-retval. A false result is a value the object returned, not
        /// a failed call.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809372)]
        bool Add([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] quameTo.DatabaseAddConstants Options);
        
        /// <summary>
        /// AddBuffer has the same signature and marshaling as Add but its own DispId, 1610809373.
        /// The two are separate native methods, and a caller cannot swap one for the other without
        /// the COM side agreeing.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809373)]
        bool AddBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] quameTo.DatabaseAddConstants Options);
        
        /// <summary>
        /// Edit takes only DB. Unlike Add and Find, it has no optional second argument.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809374)]
        bool Edit([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB);
        
        /// <summary>
        /// Delete has the same single-Database signature as Edit. Its bool is the retval, and a
        /// failing HRESULT comes back as an exception, not as false.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809375)]
        bool Delete([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB);
        
        /// <summary>
        /// DeleteBuffer sits next to Delete the way AddBuffer sits next to Add, with the next
        /// DispId, 1610809377.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809376)]
        bool DeleteBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB);
        
        /// <summary>
        /// Options here is a plain int, not DatabaseAddConstants. Any integer can be passed, and
        /// leaving the argument out passes 0.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809377)]
        bool Find([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] int Options);
        
        /// <summary>
        /// ListToFill is marshaled as an IDispatch pointer, so the COM side reaches it only through
        /// late-bound calls. A null reference crosses as a null pointer. DB is marshaled exactly as
        /// in the other Database methods.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809378)]
        bool FillList([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Value is marshaled as an interface pointer of type quameTo.CacDat. In stops only the
        /// pointer from being passed back. The object on both sides is the same, so any change made
        /// through it is seen by the caller. This method returns void, so an exception is the only
        /// sign of failure.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809379)]
        void UpdateRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.CacDat Value);
        
        /// <summary>
        /// AddRec has the same parameter and marshaling as UpdateRec, with the next DispId,
        /// 1610809380. It also returns void, so it has no bool for a caller to check.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809380)]
        void AddRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.CacDat Value);
        
        /// <summary>
        /// Index is a by-value 32-bit integer with no range shown here. Whether a value out of
        /// range yields false or an exception depends on the COM object's HRESULT.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809381)]
        bool GotoRec([System.Runtime.InteropServices.In()] int Index);
        
        /// <summary>
        /// FirstRec and the three methods after it take no arguments. Each returns the object's
        /// bool retval for the move.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809382)]
        bool FirstRec();
        
        /// <summary>
        /// NextRec's DispId is 1610809383, one above FirstRec, in keeping with the declaration
        /// order.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809383)]
        bool NextRec();
        
        /// <summary>
        /// PrevRec follows NextRec in both vtable order and DispId. Swapping the two declarations
        /// would swap which native method each name calls.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809384)]
        bool PrevRec();
        
        /// <summary>
        /// LastRec is the final vtable slot of this interface, at 1610809385. Counting from Clear
        /// at 1610809370 gives 1610809385 − 1610809370 + 1 = 16 methods.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809385)]
        bool LastRec();
    }
    
    /// <summary>
    /// Same layout and method set as _CacDat, but under its own Guid, so casting a COM object to
    /// this interface asks for a different interface ID. Its DispIds start two lower, at
    /// 1610809368. For example, Clear is 1610809368 here but 1610809370 in _CacDat, and Add here is
    /// 1610809370, the same number as _CacDat's Clear. A DispId only has to be unique within one
    /// interface, so these numbers cannot be copied from one interface to another.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4304)))]
    [System.Runtime.InteropServices.GuidAttribute("C320505B-A0AC-45B2-9CCF-2D5362D916BB")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface _CacGrp {
        
        /// <summary>
        /// Clear opens this interface's vtable after the base COM slots. It must stay first for the
        /// methods after it to keep their slots.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809368)]
        void Clear();
        
        /// <summary>
        /// InitializeFlags passes SQLFlagConstants by value, as in _CacDat, here with DispId
        /// 1610809369.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809369)]
        void InitializeFlags([System.Runtime.InteropServices.In()] quameTo.SQLFlagConstants Value);
        
        /// <summary>
        /// Add passes DB as an interface pointer and has an optional Options argument. An omitted
        /// Options sends zero, and an exception, not false, signals a failing HRESULT.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809370)]
        bool Add([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] quameTo.DatabaseAddConstants Options);
        
        /// <summary>
        /// AddBuffer shares Add's parameters, with DispId 1610809371.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809371)]
        bool AddBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] quameTo.DatabaseAddConstants Options);
        
        /// <summary>
        /// Edit takes only the Database pointer. Its bool comes from the retval, and a failing
        /// HRESULT becomes an exception.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809372)]
        bool Edit([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB);
        
        /// <summary>
        /// Delete keeps the one-argument shape used by Edit, with DispId 1610809373.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809373)]
        bool Delete([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB);
        
        /// <summary>
        /// DeleteBuffer has DispId 1610809374, one above Delete, like its neighbours.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809374)]
        bool DeleteBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB);
        
        /// <summary>
        /// As in every interface here, Find's Options is an int rather than the enum. Omitting it
        /// passes 0.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809375)]
        bool Find([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] int Options);
        
        /// <summary>
        /// ListToFill crosses as IDispatch, and null is passed through as a null pointer. DispId
        /// 1610809376.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809376)]
        bool FillList([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// The parameter type is quameTo.CacGrp, not the CacDat used by the first interface. Each
        /// interface's UpdateRec and AddRec take their own record type, so an object of another
        /// record type cannot be passed to them.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809377)]
        void UpdateRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.CacGrp Value);
        
        /// <summary>
        /// AddRec takes a quameTo.CacGrp marshaled as an interface pointer, like UpdateRec above
        /// it. It returns void, so only an exception reports failure.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809378)]
        void AddRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.CacGrp Value);
        
        /// <summary>
        /// GotoRec passes Index by value. Its bool result is the object's retval, here with DispId
        /// 1610809379.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809379)]
        bool GotoRec([System.Runtime.InteropServices.In()] int Index);
        
        /// <summary>
        /// FirstRec through LastRec take no arguments and return the COM object's bool retval.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809380)]
        bool FirstRec();
        
        /// <summary>
        /// NextRec has DispId 1610809381, directly after FirstRec's 1610809380.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809381)]
        bool NextRec();
        
        /// <summary>
        /// PrevRec has DispId 1610809382. Its slot follows NextRec, so the two declarations must
        /// not be swapped.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809382)]
        bool PrevRec();
        
        /// <summary>
        /// LastRec closes the interface at 1610809383. From Clear at 1610809368 that is again
        /// sixteen consecutive IDs.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809383)]
        bool LastRec();
    }
    
    /// <summary>
    /// Same sixteen-method layout under another Guid. Its DispIds start lowest of the five, at
    /// 1610809362 for Clear, and end at 1610809377 for LastRec. As in the other interfaces, the
    /// runtime binds calls by vtable position from declaration order, so the member order must
    /// match the type library.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4304)))]
    [System.Runtime.InteropServices.GuidAttribute("21118340-8622-4398-8689-DC09E75EF8FB")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface _CalCmt {
        
        /// <summary>
        /// Clear has DispId 1610809362. It takes no arguments and has no result value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809362)]
        void Clear();
        
        /// <summary>
        /// The SQLFlagConstants value is passed by value, as its underlying integer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809363)]
        void InitializeFlags([System.Runtime.InteropServices.In()] quameTo.SQLFlagConstants Value);
        
        /// <summary>
        /// DB is marshaled as an interface pointer, and Options may be omitted, which passes the
        /// enum's zero value. A failing HRESULT surfaces as an exception.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809364)]
        bool Add([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] quameTo.DatabaseAddConstants Options);
        
        /// <summary>
        /// AddBuffer repeats Add's signature, with DispId 1610809365.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809365)]
        bool AddBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] quameTo.DatabaseAddConstants Options);
        
        /// <summary>
        /// Edit takes the Database alone. Its bool result is the COM retval.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809366)]
        bool Edit([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB);
        
        /// <summary>
        /// Delete has DispId 1610809367 and takes only DB.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809367)]
        bool Delete([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB);
        
        /// <summary>
        /// DeleteBuffer has DispId 1610809368, the next ID after Delete.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809368)]
        bool DeleteBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB);
        
        /// <summary>
        /// Options is an int, so any integer is accepted; leaving it out passes 0.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809369)]
        bool Find([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] int Options);
        
        /// <summary>
        /// ListToFill is passed as IDispatch, and the Database as an interface pointer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809370)]
        bool FillList([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// The parameter type is quameTo.CalCmt, matching this interface's own record type.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809371)]
        void UpdateRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.CalCmt Value);
        
        /// <summary>
        /// AddRec takes the same CalCmt interface pointer as UpdateRec. Its void return leaves
        /// exceptions as the only failure signal.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809372)]
        void AddRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.CalCmt Value);
        
        /// <summary>
        /// GotoRec passes Index by value and returns the object's bool.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809373)]
        bool GotoRec([System.Runtime.InteropServices.In()] int Index);
        
        /// <summary>
        /// FirstRec, DispId 1610809374, starts the four argument-free navigation methods.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809374)]
        bool FirstRec();
        
        /// <summary>
        /// NextRec, DispId 1610809375.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809375)]
        bool NextRec();
        
        /// <summary>
        /// PrevRec, DispId 1610809376.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809376)]
        bool PrevRec();
        
        /// <summary>
        /// LastRec ends this interface at 1610809377. That is 1610809377 − 1610809362 + 1 = 16
        /// methods.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809377)]
        bool LastRec();
    }
    
    /// <summary>
    /// Same method set under its own Guid. Its DispIds start highest of the five, with Clear at
    /// 1610809382 and LastRec at 1610809397. A cast of a COM object to this type asks for this
    /// Guid, and dual binding uses declaration order for vtable slots.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4304)))]
    [System.Runtime.InteropServices.GuidAttribute("9F712377-ED05-4467-A444-70D1C28660F5")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface _CalDat {
        
        /// <summary>
        /// Clear has DispId 1610809382, the first in this interface's block.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809382)]
        void Clear();
        
        /// <summary>
        /// InitializeFlags passes the flag enum by value, with DispId 1610809383.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809383)]
        void InitializeFlags([System.Runtime.InteropServices.In()] quameTo.SQLFlagConstants Value);
        
        /// <summary>
        /// Add marshals DB as an interface pointer. An omitted Options passes zero, and a failing
        /// HRESULT raises an exception.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809384)]
        bool Add([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] quameTo.DatabaseAddConstants Options);
        
        /// <summary>
        /// AddBuffer has the same two parameters as Add, with DispId 1610809385.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809385)]
        bool AddBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] quameTo.DatabaseAddConstants Options);
        
        /// <summary>
        /// Edit passes only the Database pointer and returns the COM retval.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809386)]
        bool Edit([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB);
        
        /// <summary>
        /// Delete has DispId 1610809387.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809387)]
        bool Delete([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB);
        
        /// <summary>
        /// DeleteBuffer has DispId 1610809388, after Delete.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809388)]
        bool DeleteBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB);
        
        /// <summary>
        /// Find's Options is a plain int that defaults to 0 when omitted.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809389)]
        bool Find([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] int Options);
        
        /// <summary>
        /// FillList sends ListToFill as IDispatch, and null goes across as a null pointer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809390)]
        bool FillList([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// The parameter type is quameTo.CalDat, matching this interface's own record type.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809391)]
        void UpdateRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.CalDat Value);
        
        /// <summary>
        /// AddRec takes a CalDat interface pointer, with DispId 1610809392. It returns void.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809392)]
        void AddRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.CalDat Value);
        
        /// <summary>
        /// GotoRec passes Index by value and returns the object's bool.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809393)]
        bool GotoRec([System.Runtime.InteropServices.In()] int Index);
        
        /// <summary>
        /// FirstRec, DispId 1610809394, takes no arguments.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809394)]
        bool FirstRec();
        
        /// <summary>
        /// NextRec, DispId 1610809395.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809395)]
        bool NextRec();
        
        /// <summary>
        /// PrevRec, DispId 1610809396.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809396)]
        bool PrevRec();
        
        /// <summary>
        /// LastRec closes the block at 1610809397, sixteen IDs after and including 1610809382.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809397)]
        bool LastRec();
    }
    
    /// <summary>
    /// The fifth interface with the same shape, under its own Guid. Its DispIds run from 1610809380
    /// for Clear to 1610809395 for LastRec. That range overlaps _CacDat's and _CalDat's numbers,
    /// which is harmless because each interface resolves its own IDs.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4304)))]
    [System.Runtime.InteropServices.GuidAttribute("09419481-2ECE-4C21-AD0A-26A302BDE06C")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface _CalInf {
        
        /// <summary>
        /// Clear has DispId 1610809380 and takes no arguments.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809380)]
        void Clear();
        
        /// <summary>
        /// InitializeFlags passes SQLFlagConstants by value, with DispId 1610809381.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809381)]
        void InitializeFlags([System.Runtime.InteropServices.In()] quameTo.SQLFlagConstants Value);
        
        /// <summary>
        /// DB is passed as an interface pointer, and an omitted Options passes zero. The bool is
        /// the retval, separate from any failing HRESULT.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809382)]
        bool Add([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] quameTo.DatabaseAddConstants Options);
        
        /// <summary>
        /// AddBuffer mirrors Add, with DispId 1610809383.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809383)]
        bool AddBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] quameTo.DatabaseAddConstants Options);
        
        /// <summary>
        /// Edit takes only the Database and returns the COM object's bool.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809384)]
        bool Edit([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB);
        
        /// <summary>
        /// Delete has DispId 1610809385.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809385)]
        bool Delete([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB);
        
        /// <summary>
        /// DeleteBuffer has DispId 1610809386, after Delete.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809386)]
        bool DeleteBuffer([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB);
        
        /// <summary>
        /// Options is an int, and 0 is passed when a caller omits it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809387)]
        bool Find([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Optional()] int Options);
        
        /// <summary>
        /// ListToFill is marshaled as IDispatch, and the Database as an interface pointer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809388)]
        bool FillList([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.Database DB, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// The parameter type is quameTo.CalInf, matching this interface's own record type.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809389)]
        void UpdateRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.CalInf Value);
        
        /// <summary>
        /// AddRec takes a CalInf interface pointer, with DispId 1610809390. It has no return value
        /// to check.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809390)]
        void AddRec([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] quameTo.CalInf Value);
        
        /// <summary>
        /// Index is a by-value int, and the result is the object's bool retval.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809391)]
        bool GotoRec([System.Runtime.InteropServices.In()] int Index);
        
        /// <summary>
        /// FirstRec, DispId 1610809392, takes no arguments.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809392)]
        bool FirstRec();
        
        /// <summary>
        /// NextRec, DispId 1610809393.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809393)]
        bool NextRec();
        
        /// <summary>
        /// PrevRec, DispId 1610809394.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809394)]
        bool PrevRec();
        
        /// <summary>
        /// LastRec is the final slot, at 1610809395. Counting from Clear at 1610809380 gives
        /// sixteen methods.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1610809395)]
        bool LastRec();
    }
}
