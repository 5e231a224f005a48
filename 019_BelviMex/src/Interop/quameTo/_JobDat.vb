Namespace Interop.quameTo
'''<summary>
''' _JobDat Interface
'''</summary>
<System.Runtime.InteropServices.ComImport()> _
<System.Runtime.InteropServices.Guid("52FA8E3E-F3C7-4B8B-A41D-590A6B439684")> _
<System.Runtime.InteropServices.TypeIdentifierAttribute()> _
Public Interface _JobDat
    '''<summary>
    '''Clear
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809380)> _
    Sub Clear()

    '''<summary>
    '''JobFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027105)> _
    Property JobFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Job
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027104)> _
    Property Job() As Integer

    '''<summary>
    '''Jbgp
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027096)> _
    Property Jbgp() As Integer

    '''<summary>
    '''NameFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027095)> _
    Property NameFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Name
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027094)> _
    Property Name() As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> String

    '''<summary>
    '''Sttm
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027088)> _
    Property Sttm() As Date

    '''<summary>
    '''Fctr
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027080)> _
    Property Fctr() As Double

    '''<summary>
    '''Add
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809382)> _
    Function Add(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()> ByVal Options As DatabaseAddConstants) As Boolean

    '''<summary>
    '''Find
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809387)> _
    Function Find(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()> ByVal Options As Integer) As Boolean

    '''<summary>
    '''CountRec
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027072)> _
    ReadOnly Property CountRec() As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)> Object

    '''<summary>
    '''AddRec
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809390)> _
    Sub AddRec(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal Value As JobDat)

    '''<summary>
    '''FirstRec
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809392)> _
    Function FirstRec() As Boolean

    '''<summary>
    '''NextRec
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809393)> _
    Function NextRec() As Boolean
End Interface
End Namespace
