/*
 * Declares managed wrappers for five creatable COM classes so that C# code can build them with new
 * and call their members through the runtime's COM interop layer. Each class is a ComImport shell:
 * it carries a CLSID, implements a pair of interfaces, and every member is an extern InternalCall
 * method. No managed body runs; the runtime forwards each call to the COM object behind the
 * instance. Four classes share one set of operations: Clear and InitializeFlags, the Add, Edit and
 * Delete variants, Find and FillList, the record copy calls and record navigation.
 * SmplReqViewClass drops the five add, edit and delete members. Database connections and list
 * targets are passed in as COM interface pointers.
 */
namespace quameTo
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid is the CLSID the runtime uses to create the COM object when code writes new
    /// SmplReqTestClass(), and FCanCreate marks the class as creatable. If no class with that CLSID
    /// is registered on the machine, construction throws a COMException. ClassInterfaceType.None
    /// means no extra class interface is produced, so callers reach the members through the two
    /// implemented interfaces.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("8A81C78D-63B2-4020-BFAE-2D08C59868D1"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class SmplReqTestClass : _SmplReqTest, SmplReqTest
    {
        /// <summary>
        /// DispIds here run from 0x60030016 to 0x60030025, one per member, sixteen in all. An
        /// IDispatch caller sends these numbers, so editing one sends that late-bound call to a
        /// different member or to none.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        public virtual extern void Clear();
        /// <summary>
        /// The flags value is passed by value and this wrapper has no fields to keep it, so
        /// whatever it sets lives in the COM object.
        /// </summary>
        [DispId(0x60030017), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x60030018), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x60030019), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x6003001a), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001c), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001d), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [DispId(0x6003001e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqTest Value);
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqTest Value);
        [DispId(0x60030021), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        public virtual extern bool FirstRec();
        [DispId(0x60030023), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        [DispId(0x60030024), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [DispId(0x60030025), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// Same member list and the same DispId numbering as SmplReqTestClass, from 0x60030016 to
    /// 0x60030025, under a different CLSID. UpdateRec and AddRec take SmplReqTestopt here, so the
    /// compiler only accepts arguments typed with that interface.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("8FEC9419-0FAB-4E9D-A176-4B891566BDB1")]
    public class SmplReqTestoptClass : _SmplReqTestopt, SmplReqTestopt
    {
        [DispId(0x60030016), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [DispId(0x60030017), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x60030019), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001c), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [DispId(0x6003001e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqTestopt Value);
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqTestopt Value);
        [DispId(0x60030021), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        public virtual extern bool FirstRec();
        [DispId(0x60030023), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        [DispId(0x60030024), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// Same operations as the two classes above, but every DispId is four higher: Clear is
    /// 0x6003001a instead of 0x60030016, and LastRec is 0x60030029. Code that hard-codes DispIds
    /// cannot reuse the numbers of SmplReqTestClass for this class.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("7CA61457-E6A0-40C2-9DB2-0EDC8065D544"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class SmplReqUsrClass : _SmplReqUsr, SmplReqUsr
    {
        [DispId(0x6003001a), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [DispId(0x6003001b), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x6003001c), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x6003001d), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x6003001e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60030021), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [DispId(0x60030022), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take a SmplReqUsr-typed object, passed as an interface pointer like
        /// the Database arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqUsr Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqUsr Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        public virtual extern bool GotoRec([In] int Index);
        [DispId(0x60030026), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [DispId(0x60030027), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        [DispId(0x60030028), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030029)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// Exposes eleven members, 0x6003002e to 0x60030038, and has no Add, AddBuffer, Edit, Delete or
    /// DeleteBuffer. Callers can search, fill lists, copy records and navigate, but this wrapper
    /// offers none of the add, edit or delete calls the other classes have.
    /// </summary>
    [ComImport, Guid("EA0C28D1-0871-4C2C-9B8A-9E994A88EC4C"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class SmplReqViewClass : _SmplReqView, SmplReqView
    {
        [DispId(0x6003002e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [DispId(0x6003002f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options has the same int type and optional marking as in the other classes, so an
        /// omitted argument arrives as 0.
        /// </summary>
        [DispId(0x60030030), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [DispId(0x60030031), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// Typed as SmplReqView, so only objects implementing that interface are accepted at
        /// compile time.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030032)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqView Value);
        [DispId(0x60030033), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] SmplReqView Value);
        /// <summary>
        /// The class has no managed fields, so any record position that GotoRec and the four
        /// navigation calls move is held by the COM object behind this instance.
        /// </summary>
        [DispId(0x60030034), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool GotoRec([In] int Index);
        [DispId(0x60030035), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [DispId(0x60030036), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030037)]
        public virtual extern bool PrevRec();
        [DispId(0x60030038), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }

    /// <summary>
    /// DispIds start at 0x60030020 for Clear and run to 0x6003002f for LastRec, sixteen members
    /// with the full add, edit and delete set. Creation uses this CLSID with the same COMException
    /// outcome if it is not registered.
    /// </summary>
    [ComImport, Guid("CFD0E170-9D44-4C34-BA06-80918283E4B6"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class SpcMailClass : _SpcMail, SpcMail
    {
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [DispId(0x60030021), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        /// <summary>
        /// Options is optional as in the other classes; leaving it out passes the enum's zero
        /// value.
        /// </summary>
        [DispId(0x60030022), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x60030023), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x60030024), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60030025), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60030026), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60030027), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] int Options);
        [DispId(0x60030028), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        /// <summary>
        /// UpdateRec and AddRec take another object typed as SpcMail, passed as an interface
        /// pointer.
        /// </summary>
        [DispId(0x60030029), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] SpcMail Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002a)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] SpcMail Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002b)]
        public virtual extern bool GotoRec([In] int Index);
        /// <summary>
        /// FirstRec, NextRec, PrevRec and LastRec take no arguments and return bool; how the bool
        /// is set at either end of the records is decided by the COM object, not by this wrapper.
        /// </summary>
        [DispId(0x6003002c), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002d)]
        public virtual extern bool NextRec();
        [DispId(0x6003002e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [DispId(0x6003002f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
    }
}
