Namespace Interop.quameTo
'''<summary>
''' _LimTyp Interface
'''</summary>
<System.Runtime.InteropServices.ComImport()> _
<System.Runtime.InteropServices.Guid("DEFD4C76-8779-4323-865F-B0FB604A6A4E")> _
<System.Runtime.InteropServices.TypeIdentifierAttribute()> _
Public Interface _LimTyp
    '''<summary>
    '''Clear
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809368)> _
    Sub Clear()

    '''<summary>
    '''LtypFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027093)> _
    Property LtypFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Ltyp
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027092)> _
    Property Ltyp() As Integer

    '''<summary>
    '''NameFlag
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027087)> _
    Property NameFlag() As BelviMex.Interop.quameTo.SQLFlagConstants

    '''<summary>
    '''Name
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027086)> _
    Property Name() As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> String

    '''<summary>
    '''Add
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809370)> _
    Function Add(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()> ByVal Options As DatabaseAddConstants) As Boolean

    '''<summary>
    '''Find
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809375)> _
    Function Find(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()> ByVal Options As Integer) As Boolean

    '''<summary>
    '''CountRec
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027072)> _
    ReadOnly Property CountRec() As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)> Object

    '''<summary>
    '''AddRec
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809378)> _
    Sub AddRec(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal Value As LimTyp)

    '''<summary>
    '''FirstRec
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809380)> _
    Function FirstRec() As Boolean

    '''<summary>
    '''NextRec
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809381)> _
    Function NextRec() As Boolean
End Interface
End Namespace
