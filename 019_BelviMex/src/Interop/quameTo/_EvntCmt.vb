Namespace Interop.quameTo
'''<summary>
''' _EvntCmt Interface
'''</summary>
<System.Runtime.InteropServices.ComImport()> _
<System.Runtime.InteropServices.Guid("7931B64A-B9F8-437F-B797-1BDEBAD6180F")> _
<System.Runtime.InteropServices.TypeIdentifierAttribute()> _
Public Interface _EvntCmt
    '''<summary>
    '''Clear
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809364)> _
    Sub Clear()

    '''<summary>
    '''Buffer
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027090)> _
    Property Buffer() As Integer

    '''<summary>
    '''EvntFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027089)> _
    Property EvntFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Evnt
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027088)> _
    Property Evnt() As Integer

    '''<summary>
    '''Crtm
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027086)> _
    Property Crtm() As Date

    '''<summary>
    '''Edtm
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027084)> _
    Property Edtm() As Date

    '''<summary>
    '''Empl
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027082)> _
    Property Empl() As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> String

    '''<summary>
    '''Note
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027080)> _
    Property Note() As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> String

    '''<summary>
    '''AddBuffer
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809367)> _
    Function AddBuffer(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()> ByVal Options As DatabaseAddConstants) As Boolean

    '''<summary>
    '''Delete
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809369)> _
    Function Delete(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database) As Boolean

    '''<summary>
    '''Find
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809371)> _
    Function Find(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()> ByVal Options As Integer) As Boolean

    '''<summary>
    '''Count
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027073)> _
    Default ReadOnly Property Count(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database) As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)> Object

    '''<summary>
    '''UpdateRec
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809373)> _
    Sub UpdateRec(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal Value As EvntCmt)

    '''<summary>
    '''AddRec
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809374)> _
    Sub AddRec(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal Value As EvntCmt)

    '''<summary>
    '''FirstRec
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809376)> _
    Function FirstRec() As Boolean

    '''<summary>
    '''NextRec
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809377)> _
    Function NextRec() As Boolean
End Interface
End Namespace
