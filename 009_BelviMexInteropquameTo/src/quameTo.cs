/*
 * Declares managed bindings for five COM classes, each tied to a fixed class GUID, so that managed
 * code can create them with new and call them through the runtime's COM interop layer. No member
 * has a managed body: every method and property is extern, and the runtime forwards each call to
 * the COM object behind the instance. The classes share one pattern of calls: bool-returning calls
 * that take a Database interface, parameterless bool calls, and AddRec/UpdateRec calls that take
 * another object of the same interface. SgrpDscClass, SgrpCmtClass and SecuInfClass also expose
 * data values as properties.
 */
namespace BelviMex.Interop.quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Because the class is ComImport with a Guid, new SgrpDscClass() asks COM to create the object
    /// registered under that class ID. ClassInterface((short) 0) is ClassInterfaceType.None, so no
    /// class interface is generated and callers reach members only through _SgrpDsc and SgrpDsc.
    /// TypeLibType((short) 2) is the FCanCreate flag, which marks the class as creatable.
    /// </summary>
    [ComImport, Guid("2BEF212D-2CD2-4BF8-BC0D-2D106963B399"), TypeLibType((short) 2), ClassInterface((short) 0)]
    public class SgrpDscClass : _SgrpDsc, SgrpDsc
    {
        /// <summary>
        /// Each DispId is the dispatch identifier the COM server uses for that member, and the ids
        /// are separate for each class. Add is 0x60030016 here but 0x6003001a in SgrpCmtClass, so
        /// an attribute cannot be copied from one class to another. If a C# caller leaves out the
        /// Optional Options argument, default(DatabaseAddConstants), which is 0, is passed.
        /// </summary>
        [DispId(0x60030016), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x60030017), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x6003001e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] SgrpDsc Value);
        [DispId(0x60030014), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [DispId(0x60030019), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x6003001a), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x60030018), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x60030023), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
        [DispId(0x60030021), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        [DispId(0x60030022), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [DispId(0x6003001d), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface), In] SgrpDsc Value);

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// These properties carry no DispId in this class. Their binding comes from the interface
        /// members they implement, so renaming or reordering them here without matching the
        /// interfaces breaks the mapping.
        /// </summary>
        public virtual extern int Desc { get; set; }
        public virtual extern int Dsgp { get; set; }
        public virtual extern int Sgrp { get; set; }
        public virtual extern SQLFlagConstants SgrpFlag { get; set; }
        public virtual extern int Tsno { get; set; }
    }

    /// <summary>
    /// SgrpExtClass exposes methods only and has no Add, AddBuffer, Delete, DeleteBuffer or Edit.
    /// Find and FillList are its only calls that take a Database.
    /// </summary>
    [ComImport, Guid("B3D9E49C-2CC8-4758-ACCB-3433C093F325"), ClassInterface((short) 0), TypeLibType((short) 2)]
    public class SgrpExtClass : _SgrpExt, SgrpExt
    {
        /// <summary>
        /// AddRec and UpdateRec in this class accept only SgrpExt interface pointers, not the
        /// record types of the other classes.
        /// </summary>
        [DispId(0x60030037), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface), In] SgrpExt Value);
        [DispId(0x60030032), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030035)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [DispId(0x60030039), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        /// <summary>
        /// If the caller omits Options, 0 is passed, as in the other classes' Find.
        /// </summary>
        [DispId(0x60030034), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030038)]
        public virtual extern bool GotoRec([In] int Index);
        /// <summary>
        /// Uses dispatch id 0x60030033. The matching InitializeFlags in SgrpDscClass uses
        /// 0x60030015, so these ids cannot be copied between classes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030033)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003003c)]
        public virtual extern bool LastRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003003a)]
        public virtual extern bool NextRec();
        [DispId(0x6003003b), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [DispId(0x60030036), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface), In] SgrpExt Value);
    }

    /// <summary>
    /// SgrpCmtClass has the same method set as SgrpDscClass but its own dispatch ids, for example
    /// Clear at 0x60030018 and UpdateRec at 0x60030021. It adds date and string properties.
    /// </summary>
    [ClassInterface((short) 0), ComImport, Guid("324EF5BA-9072-4ED1-BFCF-81300C8CEB86"), TypeLibType((short) 2)]
    public class SgrpCmtClass : _SgrpCmt, SgrpCmt
    {
        [DispId(0x6003001a), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x6003001b), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x60030022), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface), In] SgrpCmt Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        public virtual extern void Clear();
        [DispId(0x6003001d), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        /// <summary>
        /// ListToFill again goes across as IDispatch, so the rules noted for SgrpDscClass.FillList
        /// apply here too.
        /// </summary>
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        [DispId(0x60030024), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        public virtual extern bool GotoRec([In] int Index);
        [DispId(0x60030019), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030027)]
        public virtual extern bool LastRec();
        [DispId(0x60030025), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        [DispId(0x60030026), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        /// <summary>
        /// Value is In-only and must implement SgrpCmt.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface), In] SgrpCmt Value);

        // The members of the implemented interfaces that this class did not declare.
        public virtual extern int Buffer { get; set; }
        /// <summary>
        /// DateTime properties are converted to and from the OLE Automation DATE type by default
        /// interop marshaling.
        /// </summary>
        public virtual extern DateTime Crtm { get; set; }
        public virtual extern SQLFlagConstants CrtmFlag { get; set; }
        public virtual extern DateTime Edtm { get; set; }
        /// <summary>
        /// Empl and Note are marshaled as BSTR on both get and set. A null managed string is passed
        /// as a null BSTR.
        /// </summary>
        public virtual extern string Empl { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern string Note { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        public virtual extern int Sgrp { get; set; }
        /// <summary>
        /// SgrpFlag and CrtmFlag use the same SQLFlagConstants enum that InitializeFlags takes.
        /// </summary>
        public virtual extern SQLFlagConstants SgrpFlag { get; set; }
        public virtual extern int Test { get; set; }
        public virtual extern int Tsno { get; set; }
    }

    /// <summary>
    /// SecuInfClass follows the full Add/Edit/Delete pattern and adds a read-only CountRec
    /// property. CountRec is the only property that carries its own DispId, written in decimal
    /// unlike the hex ids of the methods. It returns object marshaled as UnmanagedType.Struct, that
    /// is a VARIANT, so callers receive a boxed value of whatever type the server put in it and
    /// must convert it themselves.
    /// </summary>
    [TypeLibType((short) 2), Guid("A74BFBE0-47F8-4FC7-8384-422A78CFA4CD"), ClassInterface((short) 0), ComImport]
    public class SecuInfClass : _SecuInf, SecuInf
    {
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        public virtual extern bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x60030028), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddRec([MarshalAs(UnmanagedType.Interface), In] SecuInf Value);
        /// <summary>
        /// In every class Clear has the lowest method dispatch id, here 0x6003001e, and the other
        /// methods follow above it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        public virtual extern void Clear();
        [DispId(0x60030023), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x60030024), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        public virtual extern bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [DispId(0x60030026), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002a)]
        public virtual extern bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030029)]
        public virtual extern bool GotoRec([In] int Index);
        [DispId(0x6003001f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x6003002d), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
        [DispId(0x6003002b), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool NextRec();
        [DispId(0x6003002c), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030027)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface), In] SecuInf Value);

        // The members of the implemented interfaces that this class did not declare.
        [DispId(1745027072)]
        public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// Name is a BSTR string, so it takes the same marshaling as Empl and Note in SgrpCmtClass.
        /// </summary>
        public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// NameFlag and SecuFlag are SQLFlagConstants values, the type InitializeFlags accepts.
        /// </summary>
        public virtual extern SQLFlagConstants NameFlag { get; set; }
        public virtual extern int Secu { get; set; }
        public virtual extern SQLFlagConstants SecuFlag { get; set; }
    }

    /// <summary>
    /// SecuXtrClass declares the same methods as SecuInfClass, each with its own dispatch id from
    /// 0x60030020 to 0x6003002f. It declares no properties of its own.
    /// </summary>
    [ComImport, Guid("8FD8F0C6-FD3A-445A-A890-4BAA08D50A81"), TypeLibType((short) 2), ClassInterface((short) 0)]
    public class SecuXtrClass : _SecuXtr, SecuXtr
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        public virtual extern bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, Optional] DatabaseAddConstants Options);
        [DispId(0x60030023), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional] DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002a)]
        public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] SecuXtr Value);
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [DispId(0x60030025), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        [DispId(0x60030026), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
        /// <summary>
        /// As in the other classes, ListToFill must be a late-bindable COM object because it is
        /// marshaled as IDispatch.
        /// </summary>
        [DispId(0x60030028), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002c)]
        public virtual extern bool FirstRec();
        /// <summary>
        /// Omitting Options passes 0.
        /// </summary>
        [DispId(0x60030027), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002b)]
        public virtual extern bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
        [DispId(0x6003002f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool LastRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002d)]
        public virtual extern bool NextRec();
        [DispId(0x6003002e), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PrevRec();
        /// <summary>
        /// Value must implement SecuXtr and is marshaled inbound only.
        /// </summary>
        [DispId(0x60030029), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void UpdateRec([MarshalAs(UnmanagedType.Interface), In] SecuXtr Value);
    }
}
