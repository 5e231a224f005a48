/*
 * Declares COM interfaces that managed code uses to call record objects held in a COM type
 * library. Each interface is bound by its Guid, and the runtime carries out calls through COM
 * because every method is marked InternalCall. All four interfaces share one set of record
 * operations: clearing and flag set-up, database add, edit, delete and find calls that take a
 * Database, list filling, record copy, and bool-returning cursor moves. _DescGrp, _DivInf and
 * _DocInf also expose typed fields, most of them paired with a SQLFlagConstants property of the
 * same name plus "Flag". Strings cross as BSTRs, DateTime crosses as an automation DATE, and
 * CountRec crosses as a VARIANT.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo
{
    #region _DescGrp Interface

    /// <summary>
    /// ComImport means the runtime builds a runtime-callable wrapper, and a cast to this type
    /// succeeds only if the object answers QueryInterface for this Guid. With no InterfaceType
    /// attribute the interface is treated as dual. Early-bound calls therefore go by vtable slot in
    /// declaration order, not by DispId, so members must not be reordered, inserted or removed.
    /// </summary>
    [TypeLibType(4304)]
    [Guid("F360C5ED-594B-4008-ACDD-5C0023CCF47D")]
    [ComImport]
    public interface _DescGrp
    {
        /// <summary>
        /// This is the first slot after the inherited IDispatch methods. Every later method and
        /// property accessor takes the next slot in the order written.
        /// </summary>
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();

        /// <summary>
        /// Takes a single SQLFlagConstants value, unlike the per-field Flag properties below that
        /// each carry their own value.
        /// </summary>
        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In] SQLFlagConstants Value);

        /// <summary>
        /// Options is marked Optional with no default value. A C# caller that leaves it out passes
        /// default(DatabaseAddConstants), which is the enum's zero value. The bool result is the
        /// only success signal this signature returns, so callers must check it.
        /// </summary>
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);

        /// <summary>
        /// Has exactly the same parameters as Add. Only the slot and DispId tell the two apart, so
        /// swapping their order would silently route calls to the other method.
        /// </summary>
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);

        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);

        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);

        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);

        /// <summary>
        /// Here Options is a plain int rather than DatabaseAddConstants, so any integer is passed
        /// through unchecked by the managed side.
        /// </summary>
        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);

        /// <summary>
        /// ListToFill is typed object and marshalled as IDispatch, so the argument must be a
        /// COM-visible automation object. Other managed objects are exposed through an IDispatch
        /// wrapper.
        /// </summary>
        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);

        /// <summary>
        /// The argument is passed as a COM interface pointer to a DescGrp object. It is not a copy
        /// of the managed reference.
        /// </summary>
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface), In] DescGrp Value);

        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([MarshalAs(UnmanagedType.Interface), In] DescGrp Value);

        /// <summary>
        /// Index is a 32-bit int. A false result is how an unreachable position shows up, since the
        /// signature has no exception or out value.
        /// </summary>
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In] int Index);

        /// <summary>
        /// FirstRec, NextRec, PrevRec and LastRec all take no arguments and return bool. A loop
        /// over records typically calls FirstRec, then NextRec until it returns false.
        /// </summary>
        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();

        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();

        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();

        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        [DispId(1745027082)]
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Paired with Abbr above. Each typed field in this interface has a matching Flag property,
        /// so adding a field means adding two properties in the right slots.
        /// </summary>
        [DispId(1745027083)]
        SQLFlagConstants AbbrFlag { get; set; }
        /// <summary>
        /// Buffer is one of the few value properties with no Flag partner.
        /// </summary>
        [DispId(1745027094)]
        int Buffer { get; set; }
        /// <summary>
        /// Get-only and marshalled as UnmanagedType.Struct, which for object means a VARIANT.
        /// Callers receive a boxed value whose runtime type depends on the VARIANT's type and must
        /// convert it themselves.
        /// </summary>
        [DispId(1745027072)]
        object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// DateTime marshals as an OLE Automation DATE, so values outside the DATE range cannot be
        /// represented.
        /// </summary>
        [DispId(1745027090)]
        DateTime Crtm { get; set; }
        [DispId(1745027091)]
        SQLFlagConstants CrtmFlag { get; set; }
        [DispId(1745027076)]
        int Dsbl { get; set; }
        [DispId(1745027077)]
        SQLFlagConstants DsblFlag { get; set; }
        [DispId(1745027092)]
        int Dsgp { get; set; }
        [DispId(1745027093)]
        SQLFlagConstants DsgpFlag { get; set; }
        [DispId(1745027088)]
        DateTime Edtm { get; set; }
        [DispId(1745027089)]
        SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Fctr crosses as an 8-byte double, the only floating-point field here.
        /// </summary>
        [DispId(1745027080)]
        double Fctr { get; set; }
        [DispId(1745027081)]
        SQLFlagConstants FctrFlag { get; set; }
        /// <summary>
        /// Name, like Abbr and Text, is marshalled as a BSTR on both get and set.
        /// </summary>
        [DispId(1745027086)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027087)]
        SQLFlagConstants NameFlag { get; set; }
        [DispId(1745027074)]
        int Rfc { get; set; }
        [DispId(1745027075)]
        SQLFlagConstants RfcFlag { get; set; }
        [DispId(1745027084)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027085)]
        SQLFlagConstants TextFlag { get; set; }
        /// <summary>
        /// Trtm's DispId is not contiguous with the other fields. Its vtable slot still follows
        /// from its place in this declaration, not from that number.
        /// </summary>
        [DispId(1745027112)]
        DateTime Trtm { get; set; }
        [DispId(1745027113)]
        SQLFlagConstants TrtmFlag { get; set; }
        [DispId(1745027078)]
        int User { get; set; }
        [DispId(1745027079)]
        SQLFlagConstants UserFlag { get; set; }
    }

    #endregion

    #region _DispInf Interface

    /// <summary>
    /// Declares only the shared record operations, with no field properties. Its DispIds run two
    /// higher than those of _DescGrp for the same method names, so a late-bound caller must use the
    /// numbers of this interface.
    /// </summary>
    [TypeLibType(4304)]
    [Guid("547FC9C3-F4D1-4DB4-8445-92AF83E96C2C")]
    [ComImport]
    public interface _DispInf
    {
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();

        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In] SQLFlagConstants Value);

        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);

        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);

        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);

        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);

        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);

        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);

        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);

        /// <summary>
        /// Takes a DispInf interface pointer. UpdateRec and AddRec are the only methods whose
        /// parameter type differs from interface to interface.
        /// </summary>
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface), In] DispInf Value);

        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([MarshalAs(UnmanagedType.Interface), In] DispInf Value);

        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In] int Index);

        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();

        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();

        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();

        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }

    #endregion

    #region _DispOpt Interface

    /// <summary>
    /// Has the same method list and the same DispId values as _DescGrp but no field properties.
    /// Casting an object to both interfaces gives two distinct Guid-bound views.
    /// </summary>
    [TypeLibType(4304)]
    [Guid("86A6B987-E671-4A81-8B1A-B43D6E771369")]
    [ComImport]
    public interface _DispOpt
    {
        [DispId(1610809368)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();

        [DispId(1610809369)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In] SQLFlagConstants Value);

        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);

        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);

        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);

        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);

        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);

        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);

        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);

        /// <summary>
        /// Takes a DispOpt interface pointer, marshalled as a COM interface.
        /// </summary>
        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface), In] DispOpt Value);

        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([MarshalAs(UnmanagedType.Interface), In] DispOpt Value);

        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In] int Index);

        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();

        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();

        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();

        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();
    }

    #endregion

    #region _DivInf Interface

    /// <summary>
    /// Most properties in this interface carry no DispId attribute. Early-bound calls reach them
    /// only through their vtable slot, so their declaration order is what binds them to the COM
    /// object.
    /// </summary>
    [TypeLibType(4304)]
    [Guid("546ABB6B-9149-4FCD-8FFE-32B7CA9357FC")]
    [ComImport]
    public interface _DivInf
    {
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();

        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In] SQLFlagConstants Value);

        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);

        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);

        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);

        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);

        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);

        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);

        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);

        /// <summary>
        /// Takes a DivInf interface pointer rather than DescGrp.
        /// </summary>
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface), In] DivInf Value);

        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([MarshalAs(UnmanagedType.Interface), In] DivInf Value);

        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In] int Index);

        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();

        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();

        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();

        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Paired with Abbr, following the same value-plus-Flag layout as _DescGrp, but in this
        /// interface's own slot positions.
        /// </summary>
        SQLFlagConstants AbbrFlag { get; set; }
        int Buffer { get; set; }
        int Co { get; set; }
        SQLFlagConstants CoFlag { get; set; }
        /// <summary>
        /// CountRec is the only property here with a DispId, and the value matches the one used in
        /// _DescGrp and _DocInf.
        /// </summary>
        [DispId(1745027072)]
        object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// Crtm marshals as an automation DATE, as in _DescGrp.
        /// </summary>
        DateTime Crtm { get; set; }
        SQLFlagConstants CrtmFlag { get; set; }
        int Div { get; set; }
        SQLFlagConstants DivFlag { get; set; }
        int Dsbl { get; set; }
        SQLFlagConstants DsblFlag { get; set; }
        DateTime Edtm { get; set; }
        SQLFlagConstants EdtmFlag { get; set; }
        /// <summary>
        /// Fctr is an 8-byte double.
        /// </summary>
        double Fctr { get; set; }
        SQLFlagConstants FctrFlag { get; set; }
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants NameFlag { get; set; }
        int Rfc { get; set; }
        SQLFlagConstants RfcFlag { get; set; }
        string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        SQLFlagConstants TextFlag { get; set; }
        DateTime Trtm { get; set; }
        SQLFlagConstants TrtmFlag { get; set; }
        int User { get; set; }
        SQLFlagConstants UserFlag { get; set; }
    }

    #endregion

    #region _DocInf Interface

    /// <summary>
    /// Shares the method layout and DispIds of _DispInf and _DivInf, but exposes just CountRec and
    /// two value-plus-Flag pairs.
    /// </summary>
    [TypeLibType(4304)]
    [Guid("6F332A1A-7320-49D0-9437-6FD3946C9B76")]
    [ComImport]
    public interface _DocInf
    {
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();

        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeFlags([In] SQLFlagConstants Value);

        [DispId(1610809372)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);

        [DispId(1610809373)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool AddBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] DatabaseAddConstants Options);

        [DispId(1610809374)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Edit([MarshalAs(UnmanagedType.Interface), In] Database DB);

        [DispId(1610809375)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Delete([MarshalAs(UnmanagedType.Interface), In] Database DB);

        [DispId(1610809376)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool DeleteBuffer([MarshalAs(UnmanagedType.Interface), In] Database DB);

        [DispId(1610809377)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Find([MarshalAs(UnmanagedType.Interface), In] Database DB, [Optional, In] int Options);

        [DispId(1610809378)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FillList([MarshalAs(UnmanagedType.Interface), In] Database DB, [MarshalAs(UnmanagedType.IDispatch), In] object ListToFill);

        /// <summary>
        /// Takes a DocInf interface pointer.
        /// </summary>
        [DispId(1610809379)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void UpdateRec([MarshalAs(UnmanagedType.Interface), In] DocInf Value);

        [DispId(1610809380)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddRec([MarshalAs(UnmanagedType.Interface), In] DocInf Value);

        [DispId(1610809381)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool GotoRec([In] int Index);

        [DispId(1610809382)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool FirstRec();

        [DispId(1610809383)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool NextRec();

        [DispId(1610809384)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool PrevRec();

        [DispId(1610809385)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool LastRec();

        // Record fields with their SQL flags, and the other members the VB callers use;
        // DispIds where the VB copies give them.
        [DispId(1745027072)]
        object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
        /// <summary>
        /// Id is a 32-bit int paired with IdFlag. Its DispId comes right after Name's pair,
        /// although it is declared before it.
        /// </summary>
        [DispId(1745027094)]
        int Id { get; set; }
        [DispId(1745027095)]
        SQLFlagConstants IdFlag { get; set; }
        /// <summary>
        /// Name is marshalled as a BSTR and is followed by its Flag partner, like the named fields
        /// in the other interfaces.
        /// </summary>
        [DispId(1745027088)]
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027089)]
        SQLFlagConstants NameFlag { get; set; }
    }

    #endregion
}
