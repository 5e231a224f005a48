/*
 * Declares five COM-creatable classes. Constructing one with new creates a COM object from a
 * registered server, and every member runs inside that object, because each member is extern with
 * InternalCall and the runtime forwards the call to it. All five classes share one sixteen-member
 * layout: a parameterless Clear, a setter taking SQLFlagConstants, seven members taking a Database
 * interface, two members taking the class's own record interface, and five bool members that take
 * an index or nothing. No managed fields exist, so any state, such as a current position, lives in
 * the COM object behind each instance.
 */
namespace quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// The Guid is the class identifier that COM receives when new PartLotClass() runs, so
    /// construction fails with an exception unless a server is registered under it.
    /// ClassInterfaceType.None stops the runtime from generating a class interface, so callers
    /// reach these members only through _PartLot and PartLot; casting an instance to either
    /// interface goes through QueryInterface on the wrapped object.
    /// </summary>
    [Guid("F99AB0EF-09A8-4CB8-9D17-E7A74DDA23A2")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport]
    public class PartLotClass : _PartLot, PartLot
    {
        
        /// <summary>
        /// DispIds in this class run consecutively from 0x6003002A for Clear to 0x60030039 for
        /// LastRec, 42 to 57 in decimal, which gives sixteen ids for sixteen members. When members
        /// are added or moved, each id must still match the one the type library assigns to that
        /// member, not merely stay in sequence.
        /// </summary>
        [DispId(0x6003002A)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        
        /// <summary>
        /// Returns nothing, so a failure inside the COM object can only reach the caller as an
        /// exception raised from a failing HRESULT.
        /// </summary>
        [DispId(0x6003002B)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        /// The Database argument is marshalled as a COM interface pointer, so the object passed
        /// must expose that interface. OptionalAttribute on Options marks it optional in the COM
        /// signature.
        /// </summary>
        [DispId(0x6003002C)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        /// <summary>
        /// Has exactly the same parameter list as Add and differs only in DispId, so calling the
        /// wrong one of the two still compiles.
        /// </summary>
        [DispId(0x6003002D)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        /// <summary>
        /// Edit, Delete and DeleteBuffer take only the Database argument and no options value,
        /// unlike Add and AddBuffer.
        /// </summary>
        [DispId(0x6003002E)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(0x6003002F)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(0x60030030)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Options here is a plain int rather than DatabaseAddConstants, so the compiler accepts
        /// any integer, and the meaning of each value rests with the COM object.
        /// </summary>
        [DispId(0x60030031)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        /// <summary>
        /// ListToFill is typed as object and marshalled as IDispatch, so the compiler checks
        /// nothing about it, and the object must be reachable through IDispatch when the call is
        /// made.
        /// </summary>
        [DispId(0x60030032)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Takes the PartLot interface rather than PartLotClass, so any object exposing that
        /// interface can be passed, including another PartLotClass instance. Passing a record of
        /// one of the other four types does not compile.
        /// </summary>
        [DispId(0x60030033)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] PartLot Value);
        
        [DispId(0x60030034)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] PartLot Value);
        
        /// <summary>
        /// Index is passed by value as a 32-bit int. Its valid range is not checked here and is
        /// decided by the COM object.
        /// </summary>
        [DispId(0x60030035)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In()] int Index);
        
        /// <summary>
        /// FirstRec, NextRec, PrevRec and LastRec take no arguments, so whatever position they act
        /// on is held inside this instance's COM object, not in managed fields.
        /// </summary>
        [DispId(0x60030036)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        
        [DispId(0x60030037)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        
        [DispId(0x60030038)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        
        [DispId(0x60030039)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }
    
    /// <summary>
    /// Has the same sixteen-member layout as PartLotClass, with its own class identifier and the
    /// interfaces _PartRev and PartRev. The two classes are unrelated .NET types, so an instance of
    /// one cannot be cast to the other.
    /// </summary>
    [Guid("B572854E-E5B7-4345-AD62-756A2F7AAA22")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport]
    public class PartRevClass : _PartRev, PartRev
    {
        
        /// <summary>
        /// DispIds here run from 0x6003001E (30) to 0x6003002D (45). Values that also appear in
        /// PartLotClass, such as 0x6003002A, do not clash, because a dispatch identifier is looked
        /// up only within its own interface.
        /// </summary>
        [DispId(0x6003001E)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        
        [DispId(0x6003001F)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        [DispId(0x60030020)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        /// <summary>
        /// Like Add, this leaves Options marked optional, and both accept the same
        /// DatabaseAddConstants type.
        /// </summary>
        [DispId(0x60030021)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(0x60030022)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(0x60030023)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(0x60030024)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Options is again a bare int here, as in every Find in this namespace, rather than an
        /// enum type.
        /// </summary>
        [DispId(0x60030025)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        [DispId(0x60030026)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// The parameter is the PartRev interface, so only PartRev records are accepted. A PartLot
        /// passed here is a compile-time error, not a runtime one.
        /// </summary>
        [DispId(0x60030027)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] PartRev Value);
        
        [DispId(0x60030028)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] PartRev Value);
        
        /// <summary>
        /// The bool result is whatever the COM object reports. Nothing in this declaration bounds
        /// Index or ties it to a count.
        /// </summary>
        [DispId(0x60030029)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In()] int Index);
        
        [DispId(0x6003002A)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        
        [DispId(0x6003002B)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        
        [DispId(0x6003002C)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        
        [DispId(0x6003002D)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }
    
    /// <summary>
    /// This is the third class with the shared layout, under its own Guid and the interfaces
    /// _PartSn and PartSn. Creating it with new depends on that identifier being registered,
    /// regardless of whether the other four are.
    /// </summary>
    [Guid("3D2E5C41-0DA7-4004-A891-5F4084576D48")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport]
    public class PartSnClass : _PartSn, PartSn
    {
        
        /// <summary>
        /// DispIds run from 0x60030016 (22) to 0x60030025 (37), one per member in declaration
        /// order, so Clear gets 22 and LastRec gets 37.
        /// </summary>
        [DispId(0x60030016)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        
        [DispId(0x60030017)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        [DispId(0x60030018)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(0x60030019)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(0x6003001A)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(0x6003001B)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(0x6003001C)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(0x6003001D)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        /// <summary>
        /// The list object crosses into COM as an IDispatch pointer, so a managed object passed
        /// here reaches the COM code through a wrapper exposing IDispatch.
        /// </summary>
        [DispId(0x6003001E)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        [DispId(0x6003001F)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] PartSn Value);
        
        /// <summary>
        /// Accepts any object that implements PartSn, not only PartSnClass instances, because the
        /// parameter is typed as the interface.
        /// </summary>
        [DispId(0x60030020)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] PartSn Value);
        
        [DispId(0x60030021)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In()] int Index);
        
        [DispId(0x60030022)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        
        [DispId(0x60030023)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        
        [DispId(0x60030024)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        
        [DispId(0x60030025)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }
    
    /// <summary>
    /// The fourth class with the shared layout, under the interfaces _PartTest and PartTest. As
    /// with the others, each instance is a runtime callable wrapper whose COM object is released
    /// when the wrapper is collected or when Marshal.ReleaseComObject is called on it.
    /// </summary>
    [Guid("6BAE94D9-8D05-4D3F-90C0-4FC2477E3DAE")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport]
    public class PartTestClass : _PartTest, PartTest
    {
        
        /// <summary>
        /// DispIds run from 0x60030024 (36) to 0x60030033 (51). Matching numbers in the other
        /// classes belong to different interfaces and do not interfere.
        /// </summary>
        [DispId(0x60030024)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        
        [DispId(0x60030025)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        [DispId(0x60030026)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(0x60030027)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(0x60030028)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(0x60030029)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(0x6003002A)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// The int Options value is passed through unchecked, so values outside what the COM object
        /// expects are not caught here.
        /// </summary>
        [DispId(0x6003002B)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        [DispId(0x6003002C)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        [DispId(0x6003002D)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] PartTest Value);
        
        /// <summary>
        /// The record parameter is typed as the PartTest interface and marshalled as a COM
        /// interface pointer.
        /// </summary>
        [DispId(0x6003002E)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] PartTest Value);
        
        [DispId(0x6003002F)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In()] int Index);
        
        [DispId(0x60030030)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        
        [DispId(0x60030031)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        
        /// <summary>
        /// Returns a bool from the COM object and takes no arguments, so its effect depends only on
        /// state already held by this instance.
        /// </summary>
        [DispId(0x60030032)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        
        [DispId(0x60030033)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }
    
    /// <summary>
    /// The last of the five classes with the shared layout, under the interfaces _PrcdDat and
    /// PrcdDat. It is created and called the same way as the other four.
    /// </summary>
    [Guid("146ED339-BDD4-4304-BBF3-26462D5636CC")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport]
    public class PrcdDatClass : _PrcdDat, PrcdDat
    {
        
        /// <summary>
        /// DispIds here run from 0x60030012 (18) to 0x60030021 (33), the lowest starting point of
        /// the five classes, still sixteen consecutive ids.
        /// </summary>
        [DispId(0x60030012)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        
        [DispId(0x60030013)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        [DispId(0x60030014)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(0x60030015)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [DispId(0x60030016)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(0x60030017)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(0x60030018)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [DispId(0x60030019)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        [DispId(0x6003001A)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        [DispId(0x6003001B)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] PrcdDat Value);
        
        /// <summary>
        /// Accepts only objects implementing PrcdDat. Records of the other four types are rejected
        /// at compile time.
        /// </summary>
        [DispId(0x6003001C)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] PrcdDat Value);
        
        [DispId(0x6003001D)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In()] int Index);
        
        [DispId(0x6003001E)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        
        [DispId(0x6003001F)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        
        [DispId(0x60030020)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        
        /// <summary>
        /// The bool is whatever the COM object reports. A failing HRESULT instead becomes a .NET
        /// exception, so callers that handle a false result must still handle exceptions.
        /// </summary>
        [DispId(0x60030021)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }
}
