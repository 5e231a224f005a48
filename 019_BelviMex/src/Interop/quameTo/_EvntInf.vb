Namespace Interop.quameTo
'''<summary>
''' _EvntInf Interface
'''</summary>
<System.Runtime.InteropServices.ComImport()> _
<System.Runtime.InteropServices.Guid("188C4C18-5543-4FC3-BAE3-213AF78F3085")> _
<System.Runtime.InteropServices.TypeIdentifierAttribute()> _
Public Interface _EvntInf
    '''<summary>
    '''Clear
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809390)> _
    Sub Clear()

    '''<summary>
    '''EvntFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027115)> _
    Property EvntFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Evnt
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027114)> _
    Property Evnt() As Integer

    '''<summary>
    '''CrtmFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027113)> _
    Property CrtmFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Crtm
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027112)> _
    Property Crtm() As Date

    '''<summary>
    '''EdtmFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027111)> _
    Property EdtmFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Edtm
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027110)> _
    Property Edtm() As Date

    '''<summary>
    '''TypFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027109)> _
    Property TypFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Typ
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027108)> _
    Property Typ() As Integer

    '''<summary>
    '''Name
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027106)> _
    Property Name() As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> String

    '''<summary>
    '''EmplFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027105)> _
    Property EmplFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Empl
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027104)> _
    Property Empl() As Integer

    '''<summary>
    '''EvtmFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027103)> _
    Property EvtmFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Evtm
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027102)> _
    Property Evtm() As Date

    '''<summary>
    '''PrcsFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027101)> _
    Property PrcsFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Prcs
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027100)> _
    Property Prcs() As Integer

    '''<summary>
    '''PartFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027099)> _
    Property PartFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Part
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027098)> _
    Property Part() As Integer

    '''<summary>
    '''TestFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027097)> _
    Property TestFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Test
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027096)> _
    Property Test() As Integer

    '''<summary>
    '''SgtmFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027095)> _
    Property SgtmFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Sgtm
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027094)> _
    Property Sgtm() As Date

    '''<summary>
    '''AccFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027093)> _
    Property AccFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Acc
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027092)> _
    Property Acc() As Integer

    '''<summary>
    '''AcemFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027091)> _
    Property AcemFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Acem
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027090)> _
    Property Acem() As Integer

    '''<summary>
    '''ActmFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027089)> _
    Property ActmFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Actm
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027088)> _
    Property Actm() As Date

    '''<summary>
    '''CacFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027087)> _
    Property CacFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Cac
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027086)> _
    Property Cac() As Integer

    '''<summary>
    '''CaemFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027085)> _
    Property CaemFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Caem
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027084)> _
    Property Caem() As Integer

    '''<summary>
    '''CatmFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027083)> _
    Property CatmFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Catm
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027082)> _
    Property Catm() As Date

    '''<summary>
    '''FlagFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027081)> _
    Property FlagFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Flag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027080)> _
    Property Flag() As Integer

    '''<summary>
    '''UserFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027079)> _
    Property UserFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''User
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027078)> _
    Property User() As Integer

    '''<summary>
    '''DsblFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027077)> _
    Property DsblFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''RfcFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027075)> _
    Property RfcFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Add
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809392)> _
    Function Add(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()> ByVal Options As DatabaseAddConstants) As Boolean

    '''<summary>
    '''Edit
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809394)> _
    Function Edit(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database) As Boolean

    '''<summary>
    '''Find
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809397)> _
    Function Find(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()> ByVal Options As Integer) As Boolean

    '''<summary>
    '''TrtmFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027135)> _
    Property TrtmFlag() As BelviMex.Interop.quameTo.SQLFlagConstants
End Interface
End Namespace
