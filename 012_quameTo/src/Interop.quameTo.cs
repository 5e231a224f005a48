/*
 * Declares managed wrappers for a set of COM classes, so that .NET code can create those objects
 * and call into them as if they were ordinary classes. Each wrapper class is marked ComImport, so
 * constructing it with new asks COM to create the object registered under the class Guid. The
 * object is reached through the two interfaces the class lists. Every method is an extern stub
 * with no managed body, and the runtime forwards each call to the COM object. The classes share
 * one shape: clearing and flag setup, buffered add/edit/delete/find calls that take a Database,
 * list filling, copying records in, and moving between records by index or
 * first/next/previous/last.
 */
namespace quameTo {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// Flag-style values passed to COM code that opens a connection. 1, 2 and 4 each occupy a
    /// single bit, so they can be combined with bitwise OR; for example, 1 | 4 gives 5. The Guid
    /// attribute only gives the enum an identity in the type library and does not change its
    /// values.
    /// </summary>
    [Guid("C0E7EB02-A95A-4091-BD04-7BBD28BFDDA3")]
    public enum ConnectionTypes {
        
        /// <summary>
        /// DBConnect_SPCUser = 1
        /// </summary>
        DBConnect_SPCUser = 1,
        
        /// <summary>
        /// DBConnect_GTSUser = 2
        /// </summary>
        DBConnect_GTSUser = 2,
        
        /// <summary>
        /// DBConnect_MSAUser = 4
        /// </summary>
        DBConnect_MSAUser = 4,
        
        /// <summary>
        /// DBConnect_SystemUser = 255
        /// </summary>
        DBConnect_SystemUser = 255,
        
        /// <summary>
        /// DBConnect_ShowDialog = 256
        /// </summary>
        DBConnect_ShowDialog = 256,
    }
    
    /// <summary>
    /// Wrapper for one creatable COM class; new CalDatClass() makes COM create the object
    /// registered under this Guid, and it throws a COMException if that class is not registered.
    /// ClassInterfaceType.None means no class interface is generated, so the members are only
    /// reachable through _CalDat and CalDat. The DispIds run without gaps from 0x60030026 on Clear
    /// to 0x60030035 on LastRec.
    /// </summary>
    [ComImport()]
    [Guid("F679CFF1-45A5-4829-A27C-80C9A7D3FE35")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class CalDatClass : _CalDat, CalDat {
        
        /// <summary>
        /// The extern declaration together with InternalCall has no managed body; the runtime sends
        /// the call to the COM object. Parameter types, order and marshalling must match the
        /// matching interface member, or the call reaches the wrong implementation.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030026)]
        public virtual extern void Clear();
        
        /// <summary>
        /// The value is passed in one direction only ([In]), so changes made by the COM side are
        /// not copied back to the caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030027)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        /// The Database argument is marshalled as a COM interface pointer. Options carries
        /// [Optional] with no default value, so a C# caller that leaves it out passes 0. The COM
        /// object decides what the bool result means.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030028)]
        public virtual extern bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        /// <summary>
        /// Takes the same arguments as Add and uses the same rule for an omitted Options value, but
        /// it has its own DispId and so runs a separate COM method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030029)]
        public virtual extern bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002A)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002B)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002C)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        /// <summary>
        /// Options is a plain int rather than a flags enum, so callers can pass any integer; if it
        /// is left out, C# passes 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002D)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        /// <summary>
        /// ListToFill is typed as object but marshalled as IDispatch, so the argument must be
        /// something COM can expose through IDispatch. No other type check happens on the managed
        /// side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002E)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Passes another CalDat object by interface pointer. The COM object works on that instance
        /// directly and does not receive a managed copy.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002F)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] CalDat Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030030)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] CalDat Value);
        
        /// <summary>
        /// Index is a 32-bit int passed by value; nothing on the managed side checks its range
        /// before the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030031)]
        public virtual extern bool GotoRec([In()] int Index);
        
        /// <summary>
        /// FirstRec, NextRec, PrevRec and LastRec take no arguments, so they act only on the state
        /// the COM object holds. Their bool results come straight from it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030032)]
        public virtual extern bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030033)]
        public virtual extern bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030034)]
        public virtual extern bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030035)]
        public virtual extern bool LastRec();
    }
    
    /// <summary>
    /// Creatable COM wrapper with the same member set and signatures as CalDatClass, except that
    /// UpdateRec and AddRec take CalInf. Its DispIds run from 0x60030024 to 0x60030033, so Clear
    /// here is 0x60030024 where CalDatClass uses 0x60030026. DispIds cannot be copied from one
    /// class to another.
    /// </summary>
    [ComImport()]
    [Guid("13EAD0FA-8235-47BF-9E03-5BF62B46AD2E")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class CalInfClass : _CalInf, CalInf {
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030024)]
        public virtual extern void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030025)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        /// <summary>
        /// If Options is left out, the caller passes 0, the same as in the other classes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030026)]
        public virtual extern bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030027)]
        public virtual extern bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030028)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030029)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002A)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002B)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002C)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Accepts only a CalInf interface pointer, so records of another wrapper type cannot be
        /// passed here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002D)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] CalInf Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002E)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] CalInf Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002F)]
        public virtual extern bool GotoRec([In()] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030030)]
        public virtual extern bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030031)]
        public virtual extern bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030032)]
        public virtual extern bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030033)]
        public virtual extern bool LastRec();
    }
    
    /// <summary>
    /// Creatable COM wrapper with the same pattern, reached through _CoInf and CoInf. Its DispIds
    /// run from 0x60030018 on Clear to 0x60030027 on LastRec, still one per method with no gaps.
    /// </summary>
    [ComImport()]
    [Guid("187BD0CD-EE93-45C4-A0A2-BAE5C9EAA8B1")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class CoInfClass : _CoInf, CoInf {
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030018)]
        public virtual extern void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030019)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001A)]
        public virtual extern bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001B)]
        public virtual extern bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001C)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001D)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001E)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001F)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030020)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// The record argument is typed CoInf, which ties updates to objects of this same
        /// interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030021)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] CoInf Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030022)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] CoInf Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030023)]
        public virtual extern bool GotoRec([In()] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030024)]
        public virtual extern bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030025)]
        public virtual extern bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030026)]
        public virtual extern bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030027)]
        public virtual extern bool LastRec();
    }
    
    /// <summary>
    /// Creatable COM wrapper for _CtrlLim and CtrlLim with the same sixteen methods. Its DispIds
    /// start at 0x60030028 and end at 0x60030037.
    /// </summary>
    [ComImport()]
    [Guid("01A67178-2A0E-47BF-BC17-3E3F748AE31F")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class CtrlLimClass : _CtrlLim, CtrlLim {
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030028)]
        public virtual extern void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030029)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002A)]
        public virtual extern bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002B)]
        public virtual extern bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002C)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002D)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002E)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003002F)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030030)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Passes the CtrlLim instance as an interface pointer and returns nothing, so the managed
        /// caller gets no success flag here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030031)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] CtrlLim Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030032)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] CtrlLim Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030033)]
        public virtual extern bool GotoRec([In()] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030034)]
        public virtual extern bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030035)]
        public virtual extern bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030036)]
        public virtual extern bool PrevRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030037)]
        public virtual extern bool LastRec();
    }
    
    /// <summary>
    /// Creatable COM wrapper for _CtrlSgrp and CtrlSgrp. Its DispIds run from 0x60030012 to
    /// 0x60030021, the lowest starting value of the five classes, but the method order is the same.
    /// </summary>
    [ComImport()]
    [Guid("2559C4B3-70F9-487B-96DB-89E2DCF0A077")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class CtrlSgrpClass : _CtrlSgrp, CtrlSgrp {
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030012)]
        public virtual extern void Clear();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030013)]
        public virtual extern void InitializeFlags([In()] SQLFlagConstants Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030014)]
        public virtual extern bool Add([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030015)]
        public virtual extern bool AddBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] DatabaseAddConstants Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030016)]
        public virtual extern bool Edit([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030017)]
        public virtual extern bool Delete([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030018)]
        public virtual extern bool DeleteBuffer([In()] [MarshalAs(UnmanagedType.Interface)] Database DB);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030019)]
        public virtual extern bool Find([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [Optional()] int Options);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001A)]
        public virtual extern bool FillList([In()] [MarshalAs(UnmanagedType.Interface)] Database DB, [In()] [MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        
        /// <summary>
        /// Like the other UpdateRec and AddRec stubs, this takes the class's own interface type,
        /// here CtrlSgrp.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001B)]
        public virtual extern void UpdateRec([In()] [MarshalAs(UnmanagedType.Interface)] CtrlSgrp Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001C)]
        public virtual extern void AddRec([In()] [MarshalAs(UnmanagedType.Interface)] CtrlSgrp Value);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001D)]
        public virtual extern bool GotoRec([In()] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001E)]
        public virtual extern bool FirstRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001F)]
        public virtual extern bool NextRec();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030020)]
        public virtual extern bool PrevRec();
        
        /// <summary>
        /// This is the last member of the sequence, with DispId 0x60030021. Any method added to the
        /// class needs a DispId that matches the COM type library, not simply the next number in
        /// this sequence.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030021)]
        public virtual extern bool LastRec();
    }
}
