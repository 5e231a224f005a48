/*
 * Declares a COM interface over an unmanaged record object, with the same operation set as the
 * other record interfaces followed by the record's data exposed as properties. For every data
 * property except Buffer and CountRec, a SQLFlagConstants property with the same name plus Flag
 * comes right after it. Strings cross the boundary as BSTRs. No member has a managed body; the
 * runtime-callable wrapper forwards every call to the COM object.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BelviMex.Interop.quameTo;

/// <summary>
/// Dual binding by default means vtable slots follow declaration order, including the properties
/// after LastRec, which are listed alphabetically. Their dispatch ids don't follow that order, so
/// reordering members would break vtable calls even if the ids were kept.
/// </summary>
[TypeLibType(4304)]
[Guid("6E3AF91E-5C4B-456E-BFFB-73C16DA59DC5")]
[ComImport]
public interface _SmplReq
{
    /// <summary>
    /// Method dispatch ids run consecutively from Clear to LastRec.
    /// </summary>
    [DispId(1610809380)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    void Clear();

    [DispId(1610809381)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    void InitializeFlags([In] SQLFlagConstants Value);

    [DispId(1610809382)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool Add([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

    [DispId(1610809383)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool AddBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] DatabaseAddConstants Options);

    [DispId(1610809384)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool Edit([In][MarshalAs(UnmanagedType.Interface)] Database DB);

    [DispId(1610809385)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool Delete([In][MarshalAs(UnmanagedType.Interface)] Database DB);

    [DispId(1610809386)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool DeleteBuffer([In][MarshalAs(UnmanagedType.Interface)] Database DB);

    [DispId(1610809387)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool Find([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][Optional] int Options);

    [DispId(1610809388)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool FillList([In][MarshalAs(UnmanagedType.Interface)] Database DB, [In][MarshalAs(UnmanagedType.IDispatch)] object ListToFill);

    [DispId(1610809389)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    void UpdateRec([In][MarshalAs(UnmanagedType.Interface)] SmplReq Value);

    [DispId(1610809390)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    void AddRec([In][MarshalAs(UnmanagedType.Interface)] SmplReq Value);

    [DispId(1610809391)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool GotoRec([In] int Index);

    [DispId(1610809392)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool FirstRec();

    [DispId(1610809393)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool NextRec();

    [DispId(1610809394)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool PrevRec();

    [DispId(1610809395)]
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
    bool LastRec();

    // Record fields with their SQL flags, and the other members the VB callers use;
    // DispIds where the VB copies give them.
    string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    /// <summary>
    /// Each Flag property shares its type, SQLFlagConstants, with the argument of InitializeFlags,
    /// and sits directly after the value it accompanies.
    /// </summary>
    SQLFlagConstants AbbrFlag { get; set; }
    string App { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    SQLFlagConstants AppFlag { get; set; }
    /// <summary>
    /// Buffer is an int with an explicit dispatch id and, unlike the fields around it, no companion
    /// Flag property.
    /// </summary>
    [DispId(1745027106)]
    int Buffer { get; set; }
    string Cfg { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    SQLFlagConstants CfgFlag { get; set; }
    /// <summary>
    /// CountRec is get-only and returns an object marshalled as a VARIANT, so its runtime type is
    /// whatever the COM side stores in it.
    /// </summary>
    [DispId(1745027072)]
    object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
    /// <summary>
    /// DateTime properties use the default COM mapping, the OLE Automation DATE, which carries no
    /// time-zone information.
    /// </summary>
    System.DateTime Crtm { get; set; }
    SQLFlagConstants CrtmFlag { get; set; }
    System.DateTime Edtm { get; set; }
    SQLFlagConstants EdtmFlag { get; set; }
    string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    SQLFlagConstants NameFlag { get; set; }
    int Ndx { get; set; }
    SQLFlagConstants NdxFlag { get; set; }
    int Owner { get; set; }
    SQLFlagConstants OwnerFlag { get; set; }
    int Smpl_Init { get; set; }
    SQLFlagConstants Smpl_InitFlag { get; set; }
    int Smpl_Max { get; set; }
    SQLFlagConstants Smpl_MaxFlag { get; set; }
    int Smpl_Min { get; set; }
    SQLFlagConstants Smpl_MinFlag { get; set; }
    int Smpl_Size { get; set; }
    SQLFlagConstants Smpl_SizeFlag { get; set; }
    int Smpl_Tar { get; set; }
    SQLFlagConstants Smpl_TarFlag { get; set; }
    /// <summary>
    /// Sreq and SreqFlag, like Trtm and TrtmFlag below, have consecutive dispatch ids that match
    /// their adjacent declarations.
    /// </summary>
    [DispId(1745027104)]
    int Sreq { get; set; }
    [DispId(1745027105)]
    SQLFlagConstants SreqFlag { get; set; }
    string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    SQLFlagConstants TextFlag { get; set; }
    [DispId(1745027128)]
    System.DateTime Trtm { get; set; }
    [DispId(1745027129)]
    SQLFlagConstants TrtmFlag { get; set; }
    /// <summary>
    /// User is the last member and so occupies the final vtable slot. A new member placed
    /// alphabetically before it would shift User's slot.
    /// </summary>
    int User { get; set; }
    SQLFlagConstants UserFlag { get; set; }
}
