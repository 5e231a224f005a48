Namespace Interop.quameTo
'''<summary>
''' _NetInf Interface
'''</summary>
<System.Runtime.InteropServices.ComImport()> _
<System.Runtime.InteropServices.Guid("FD174C65-9534-445A-A3A7-DF2F5E88AEBF")> _
<System.Runtime.InteropServices.TypeIdentifierAttribute()> _
Public Interface _NetInf
    '''<summary>
    '''Net
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1745027092)> _
    Property Net() As Integer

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
    '''Find
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1610809375)> _
    Function Find(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()> ByVal Options As Integer) As Boolean
End Interface
End Namespace
