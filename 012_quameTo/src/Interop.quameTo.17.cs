#pragma warning disable 1591

namespace quameTo
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Interface AccLog
    /// </summary>
    [ComImport, Guid("B988BFB1-AF3D-4665-8F7A-7C4D27281317"), TypeLibType((short)4304)]
    public interface _AccLog
    {
        /// <summary>
        /// Members of a ComImport interface map to vtable slots in declaration order. Inserting,
        /// removing or reordering a declaration moves every later call onto the wrong native
        /// method. The DispIds, used by late-bound callers, rise by one per member, from 0x60030016
        /// for Clear to 0x60030025 for LastRec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        void InitializeFlags([In] quameTo.SQLFlagConstants Value);
        /// <summary>
        /// Options is marked Optional with no default, so a C# caller that leaves it out passes
        /// default(DatabaseAddConstants), the enum's zero value. DB is marshaled as a plain
        /// interface pointer, not as IDispatch.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In, Optional] quameTo.DatabaseAddConstants Options);
        /// <summary>
        /// Has the same signature as Add, so only its position and DispId tell the two apart;
        /// swapping the declarations would compile and silently call the other method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In, Optional] quameTo.DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        /// <summary>
        /// Has the same signature as Delete, so the same declaration-order rule applies.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In, Optional] int Options);
        /// <summary>
        /// ListToFill is typed object and marshaled as an IDispatch pointer, so the object passed
        /// must be exposable through IDispatch, and the callee reaches it only by late binding.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] quameTo.AccLog Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] quameTo.AccLog Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        bool PrevRec();
        /// <summary>
        /// LastRec holds the final slot. A member appended after it leaves all existing slots in
        /// place, but the native object must also implement it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        bool LastRec();
    }

    /// <summary>
    /// Interface AlrRule
    /// </summary>
    [ComImport, Guid("AFED796E-6B49-4041-B447-FEA1FE2A0FD4"), TypeLibType((short)4304)]
    public interface _AlrRule
    {
        /// <summary>
        /// _AlrRule has the same members in the same order as _AccLog, but its DispIds start two
        /// higher, at 0x60030018 and ending at 0x60030027. Each member's DispId therefore differs
        /// from the same-named member above, so ids must be copied within one interface only.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        void InitializeFlags([In] quameTo.SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In, Optional] quameTo.DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In, Optional] quameTo.DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In, Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] quameTo.AlrRule Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] quameTo.AlrRule Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030026)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030027)]
        bool LastRec();
    }

    /// <summary>
    /// Interface AnalysisInf
    /// </summary>
    [ComImport, Guid("AA6B44F9-8F9C-4009-88A2-F3ECCF240658"), TypeLibType((short)4304)]
    public interface _AnalysisInf
    {
        /// <summary>
        /// _AnalysisInf's DispIds run from 0x6003001a to 0x60030029, the same range _AreaInf uses
        /// below. The overlap is allowed because dispatch ids are resolved per interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        void InitializeFlags([In] quameTo.SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In, Optional] quameTo.DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In, Optional] quameTo.DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In, Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] quameTo.AnalysisInf Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] quameTo.AnalysisInf Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030026)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030027)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030028)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030029)]
        bool LastRec();
    }

    /// <summary>
    /// Interface AreaInf
    /// </summary>
    [ComImport, Guid("61993F14-50B2-4E2D-845D-75BDF74CD2A2"), TypeLibType((short)4304)]
    public interface _AreaInf
    {
        /// <summary>
        /// _AreaInf matches _AnalysisInf member for member, DispId for DispId, and differs only in
        /// its GUID and in the record type taken by UpdateRec and AddRec.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        void InitializeFlags([In] quameTo.SQLFlagConstants Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        bool Add([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In, Optional] quameTo.DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In, Optional] quameTo.DatabaseAddConstants Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        bool Edit([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        bool Delete([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        bool Find([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In, Optional] int Options);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        bool FillList([In, MarshalAs(UnmanagedType.Interface)] quameTo.Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] quameTo.AreaInf Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        void AddRec([In, MarshalAs(UnmanagedType.Interface)] quameTo.AreaInf Value);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        bool GotoRec([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030026)]
        bool FirstRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030027)]
        bool NextRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030028)]
        bool PrevRec();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030029)]
        bool LastRec();
    }

    /// <summary>
    /// Interface Buffer
    /// </summary>
    [ComImport, Guid("C4A65E1F-33C4-450E-9FD9-806525199B41"), TypeLibType((short)4304)]
    public interface _Buffer
    {
        /// <summary>
        /// _Buffer has six members, with DispIds from 0x60030002 to 0x60030007 in declaration
        /// order. It takes no Database and has no record cursor.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030002)]
        void Clear();
        /// <summary>
        /// The native BSTR result is converted to a managed string by the marshaler, which also
        /// frees the native copy.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030003)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string Name([In] int Id);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030004)]
        int ExtID([In] int Id);
        /// <summary>
        /// The method and the int parameter of Name and ExtID are both called Id. An omitted ExtID
        /// is passed as 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030005)]
        int Id([In, MarshalAs(UnmanagedType.BStr)] string Name, [In, Optional] int ExtID);
        /// <summary>
        /// Id is In, Out and passed by ref, so the callee can write a value back into the caller's
        /// variable. C# requires that variable to be definitely assigned before the call. Name and
        /// ExtID follow the same conventions as in the Id method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030006)]
        bool IDExists([In, MarshalAs(UnmanagedType.BStr)] string Name, [In, Optional] int ExtID, [In, Out, Optional] ref int Id);
        /// <summary>
        /// Takes an explicit int Id alongside the name and optional ExtID, and returns nothing, so
        /// the call itself reports no success or failure.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030007)]
        void AddItem([In, MarshalAs(UnmanagedType.BStr)] string Name, [In] int Id, [In, Optional] int ExtID);
    }
}
#pragma warning restore 1591
