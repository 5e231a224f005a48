/*
 * Exposes a COM class as a creatable .NET type whose extern members the runtime forwards to the
 * COM object through the _DescDat and DescDat interfaces, with no managed logic of its own. Calls
 * that take a Database and the ...Rec calls return bool, and the property set differs from its
 * sibling classes by Desc and Dsgp. Nearly every property has a SQLFlagConstants partner with a
 * Flag suffix, and InitializeFlags takes that same type.
 */
namespace BelviMex.Interop.quameTo {
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;
  /// <summary>
  /// The Guid is the class id COM uses when new is called, and ComImport tells the runtime that the
  /// type is implemented by COM. With ClassInterfaceType.None only the two listed interfaces are
  /// visible to COM.
  /// </summary>
  [ClassInterface(ClassInterfaceType.None)]
  [Guid("25B768FB-AEBB-4291-98ED-2678E4A4E6FA")]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [ComImport()]
  public class DescDatClass : _DescDat, DescDat {
    /// <summary>
    /// The DispId values have to match the type library, because IDispatch clients look members up
    /// by number. An error HRESULT from the COM object becomes a .NET exception rather than a false
    /// result.
    /// </summary>
    [DispId(1610809370)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Clear();
    /// <summary>
    /// Value has the same type as every ...Flag property, so one call hands the object a single
    /// SQLFlagConstants value.
    /// </summary>
    [DispId(1610809371)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void InitializeFlags([In] SQLFlagConstants Value);
    [DispId(1610809372)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool Add([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional()] DatabaseAddConstants Options);
    /// <summary>
    /// As with Add, Options is Optional; a caller that omits it sends the zero DatabaseAddConstants
    /// value.
    /// </summary>
    [DispId(1610809373)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool AddBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional()] DatabaseAddConstants Options);
    [DispId(1610809374)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool Edit([In, MarshalAs(UnmanagedType.Interface)] Database DB);
    [DispId(1610809375)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool Delete([In, MarshalAs(UnmanagedType.Interface)] Database DB);
    [DispId(1610809376)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool DeleteBuffer([In, MarshalAs(UnmanagedType.Interface)] Database DB);
    [DispId(1610809377)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool Find([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, Optional()] int Options);
    [DispId(1610809378)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool FillList([In, MarshalAs(UnmanagedType.Interface)] Database DB, [In, MarshalAs(UnmanagedType.IDispatch)] object ListToFill);
    /// <summary>
    /// UpdateRec and AddRec take a DescDat, so another DescDatClass instance fits; it is passed as
    /// an interface pointer.
    /// </summary>
    [DispId(1610809379)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void UpdateRec([In, MarshalAs(UnmanagedType.Interface)] DescDat Value);
    [DispId(1610809380)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void AddRec([In, MarshalAs(UnmanagedType.Interface)] DescDat Value);
    /// <summary>
    /// Index is a 32-bit int. The COM object alone decides which values it accepts and what the
    /// bool result reports.
    /// </summary>
    [DispId(1610809381)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool GotoRec([In] int Index);
    [DispId(1610809382)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool FirstRec();
    [DispId(1610809383)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool NextRec();
    [DispId(1610809384)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool PrevRec();
    [DispId(1610809385)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool LastRec();

    // The members of the implemented interfaces that this class did not declare.
    [DispId(1745027082)]
    public virtual extern string Abbr { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    [DispId(1745027083)]
    public virtual extern SQLFlagConstants AbbrFlag { get; set; }
    [DispId(1745027096)]
    public virtual extern int Buffer { get; set; }
    /// <summary>
    /// The getter returns a VARIANT as object, so the boxed type depends on the COM side and has to
    /// be checked before a cast.
    /// </summary>
    [DispId(1745027072)]
    public virtual extern object CountRec { [return: MarshalAs(UnmanagedType.Struct)] get; }
    [DispId(1745027092)]
    public virtual extern DateTime Crtm { get; set; }
    [DispId(1745027093)]
    public virtual extern SQLFlagConstants CrtmFlag { get; set; }
    [DispId(1745027094)]
    public virtual extern int Desc { get; set; }
    [DispId(1745027095)]
    public virtual extern SQLFlagConstants DescFlag { get; set; }
    [DispId(1745027076)]
    public virtual extern int Dsbl { get; set; }
    [DispId(1745027077)]
    public virtual extern SQLFlagConstants DsblFlag { get; set; }
    [DispId(1745027088)]
    public virtual extern int Dsgp { get; set; }
    [DispId(1745027089)]
    public virtual extern SQLFlagConstants DsgpFlag { get; set; }
    [DispId(1745027090)]
    public virtual extern DateTime Edtm { get; set; }
    [DispId(1745027091)]
    public virtual extern SQLFlagConstants EdtmFlag { get; set; }
    [DispId(1745027080)]
    public virtual extern double Fctr { get; set; }
    [DispId(1745027081)]
    public virtual extern SQLFlagConstants FctrFlag { get; set; }
    /// <summary>
    /// String properties such as Name are marshalled as BSTR in both directions.
    /// </summary>
    [DispId(1745027086)]
    public virtual extern string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    [DispId(1745027087)]
    public virtual extern SQLFlagConstants NameFlag { get; set; }
    [DispId(1745027074)]
    public virtual extern int Rfc { get; set; }
    [DispId(1745027075)]
    public virtual extern SQLFlagConstants RfcFlag { get; set; }
    [DispId(1745027084)]
    public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    [DispId(1745027085)]
    public virtual extern SQLFlagConstants TextFlag { get; set; }
    /// <summary>
    /// Trtm, like the other DateTime properties, is exchanged as COM DATE, which keeps no detail
    /// finer than a millisecond.
    /// </summary>
    [DispId(1745027114)]
    public virtual extern DateTime Trtm { get; set; }
    [DispId(1745027115)]
    public virtual extern SQLFlagConstants TrtmFlag { get; set; }
    [DispId(1745027078)]
    public virtual extern int User { get; set; }
    [DispId(1745027079)]
    public virtual extern SQLFlagConstants UserFlag { get; set; }
  }
}
