' Declares three imported COM interfaces through which managed code reaches record objects
' implemented outside .NET. The runtime matches each interface to its COM type by Guid. Members
' are reached by DispId for late-bound calls and by declaration order for vtable calls. In each
' interface, every data field except Buffer is a value property paired with a SQLFlagConstants
' flag property. Each interface also has Add, Edit and Find methods that take a Database
' interface, plus AddRec, FirstRec and NextRec. The three interfaces look alike but do not share
' all DispIds, so each must be kept in step with its own COM type, not with its siblings.
Imports BelviMex.IDEF.UDItoolkit
Namespace Global.BelviMex.Interop.quameTo

    ''' <summary>
    ''' Because of ComImport, the runtime supplies no implementation for these members. Every call
    ''' goes to a COM object found by the Guid below, so that Guid must equal the COM interface's,
    ''' or casting an object to this interface fails.
    ''' </summary>
    <System.Runtime.InteropServices.ComImport()> _
    <System.Runtime.InteropServices.Guid("8B44A3A4-E3DD-4F58-9408-746FE6270F8E")> _
    <System.Runtime.InteropServices.TypeIdentifier()> _
    Public Interface _DescDat
        ''' <summary>
        ''' Buffer is the only data property without a companion flag. From it the DispIds count
        ''' down by one per member: 1745027096 here, 1745027095 for DescFlag, and so on. Late-bound
        ''' callers dispatch on these numbers, so they must not be renumbered.
        ''' </summary>
        <System.Runtime.InteropServices.DispId(1745027096)> Property Buffer() As System.Int32
        ''' <summary>
        ''' Each flag property is declared just before the value it accompanies. Reading or writing
        ''' a flag and its value takes two separate COM calls, so nothing here keeps the pair
        ''' consistent.
        ''' </summary>
        <System.Runtime.InteropServices.DispId(1745027095)> Property DescFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027094)> Property Desc() As System.Int32
        <System.Runtime.InteropServices.DispId(1745027093)> Property CrtmFlag() As SQLFlagConstants
        ''' <summary>
        ''' DateTime properties are marshaled as OLE Automation DATE values, so a DateTime that DATE
        ''' cannot represent does not pass through unchanged.
        ''' </summary>
        <System.Runtime.InteropServices.DispId(1745027092)> Property Crtm() As System.DateTime
        <System.Runtime.InteropServices.DispId(1745027091)> Property EdtmFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027090)> Property Edtm() As System.DateTime
        <System.Runtime.InteropServices.DispId(1745027089)> Property DsgpFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027088)> Property Dsgp() As System.Int32
        <System.Runtime.InteropServices.DispId(1745027087)> Property NameFlag() As SQLFlagConstants
        ''' <summary>
        ''' String properties are marshaled as BSTR. The interop layer converts to and from a BSTR
        ''' on every get and set.
        ''' </summary>
        <System.Runtime.InteropServices.DispId(1745027086)> Property Name() As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> System.String
        <System.Runtime.InteropServices.DispId(1745027085)> Property TextFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027084)> Property Text() As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> System.String
        <System.Runtime.InteropServices.DispId(1745027083)> Property AbbrFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027082)> Property Abbr() As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> System.String
        <System.Runtime.InteropServices.DispId(1745027081)> Property FctrFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027080)> Property Fctr() As System.Double
        <System.Runtime.InteropServices.DispId(1745027079)> Property UserFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027078)> Property User() As System.Int32
        <System.Runtime.InteropServices.DispId(1745027077)> Property DsblFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027076)> Property Dsbl() As System.Int32
        <System.Runtime.InteropServices.DispId(1745027075)> Property RfcFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027074)> Property Rfc() As System.Int32

        ''' <summary>
        ''' DB is passed as a COM interface pointer. Options carries OptionalAttribute and is typed
        ''' DatabaseAddConstants, unlike the plain Int32 Options that Find takes.
        ''' </summary>
        <System.Runtime.InteropServices.DispId(1610809372)> Function Add(<System.Runtime.InteropServices.InAttribute()> <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database, <System.Runtime.InteropServices.InAttribute()> <System.Runtime.InteropServices.Optional()> ByVal Options As DatabaseAddConstants) As Boolean
        <System.Runtime.InteropServices.DispId(1610809374)> Function Edit(<System.Runtime.InteropServices.InAttribute()> <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database) As Boolean
        ''' <summary>
        ''' Find's Options is an Int32 rather than an enum, so the type system does not check which
        ''' values reach the COM object.
        ''' </summary>
        <System.Runtime.InteropServices.DispId(1610809377)> Function Find(<System.Runtime.InteropServices.InAttribute()> <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database, <System.Runtime.InteropServices.InAttribute()> <System.Runtime.InteropServices.Optional()> ByVal Options As System.Int32) As Boolean
        ''' <summary>
        ''' AddRec takes DescDat, a different type from this _DescDat interface, passed as an
        ''' interface pointer. Because it is a Sub, a failing HRESULT can surface only as an
        ''' exception.
        ''' </summary>
        <System.Runtime.InteropServices.DispId(1610809380)> Sub AddRec(<System.Runtime.InteropServices.InAttribute()> <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal Value As DescDat)
        ''' <summary>
        ''' FirstRec and NextRec take no arguments and return Boolean. Their DispIds, 1610809382 and
        ''' 1610809383, are adjacent, while the earlier method DispIds leave gaps. Any new member
        ''' needs a number checked against the COM type, not one picked from a gap.
        ''' </summary>
        <System.Runtime.InteropServices.DispId(1610809382)> Function FirstRec() As Boolean
        <System.Runtime.InteropServices.DispId(1610809383)> Function NextRec() As Boolean

        ''' <summary>
        ''' TrtmFlag and Trtm come after the methods and have higher DispIds than the other
        ''' properties. Since declaration order sets the vtable slots, this pair must stay last
        ''' rather than move next to Crtm and Edtm.
        ''' </summary>
        <System.Runtime.InteropServices.DispId(1745027115)> Property TrtmFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027114)> Property Trtm() As System.DateTime
    End Interface

    ''' <summary>
    ''' This Guid differs from the one on _DescDat, so an object is matched to _DeptInf only if it
    ''' exposes this exact interface.
    ''' </summary>
    <System.Runtime.InteropServices.ComImport()> _
    <System.Runtime.InteropServices.Guid("5E26FC17-C97F-436D-8F04-3ABA3701149E")> _
    <System.Runtime.InteropServices.TypeIdentifier()> _
    Public Interface _DeptInf
        <System.Runtime.InteropServices.DispId(1745027096)> Property Buffer() As System.Int32
        <System.Runtime.InteropServices.DispId(1745027095)> Property DeptFlag() As SQLFlagConstants
        ''' <summary>
        ''' Dept takes DispId 1745027094, the number Desc has in _DescDat. An equal DispId in a
        ''' sibling interface names a different member.
        ''' </summary>
        <System.Runtime.InteropServices.DispId(1745027094)> Property Dept() As System.Int32
        <System.Runtime.InteropServices.DispId(1745027093)> Property CrtmFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027092)> Property Crtm() As System.DateTime
        <System.Runtime.InteropServices.DispId(1745027091)> Property EdtmFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027090)> Property Edtm() As System.DateTime
        ''' <summary>
        ''' Site and its flag take DispIds 1745027089 and 1745027088, which hold DsgpFlag and Dsgp
        ''' in _DescDat.
        ''' </summary>
        <System.Runtime.InteropServices.DispId(1745027089)> Property SiteFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027088)> Property Site() As System.Int32
        <System.Runtime.InteropServices.DispId(1745027087)> Property NameFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027086)> Property Name() As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> System.String
        <System.Runtime.InteropServices.DispId(1745027085)> Property TextFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027084)> Property Text() As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> System.String
        <System.Runtime.InteropServices.DispId(1745027083)> Property AbbrFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027082)> Property Abbr() As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> System.String
        <System.Runtime.InteropServices.DispId(1745027081)> Property FctrFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027080)> Property Fctr() As System.Double
        <System.Runtime.InteropServices.DispId(1745027079)> Property UserFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027078)> Property User() As System.Int32
        <System.Runtime.InteropServices.DispId(1745027077)> Property DsblFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027076)> Property Dsbl() As System.Int32
        <System.Runtime.InteropServices.DispId(1745027075)> Property RfcFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027074)> Property Rfc() As System.Int32

        ''' <summary>
        ''' Add, Edit and Find keep the same DispIds and parameter marshaling as in _DescDat.
        ''' </summary>
        <System.Runtime.InteropServices.DispId(1610809372)> Function Add(<System.Runtime.InteropServices.InAttribute()> <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database, <System.Runtime.InteropServices.InAttribute()> <System.Runtime.InteropServices.Optional()> ByVal Options As DatabaseAddConstants) As Boolean
        <System.Runtime.InteropServices.DispId(1610809374)> Function Edit(<System.Runtime.InteropServices.InAttribute()> <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database) As Boolean
        <System.Runtime.InteropServices.DispId(1610809377)> Function Find(<System.Runtime.InteropServices.InAttribute()> <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database, <System.Runtime.InteropServices.InAttribute()> <System.Runtime.InteropServices.Optional()> ByVal Options As System.Int32) As Boolean
        ''' <summary>
        ''' AddRec here takes DeptInf rather than DescDat, so a record of one interface's type
        ''' cannot be passed to the other's AddRec.
        ''' </summary>
        <System.Runtime.InteropServices.DispId(1610809380)> Sub AddRec(<System.Runtime.InteropServices.InAttribute()> <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal Value As DeptInf)
        <System.Runtime.InteropServices.DispId(1610809382)> Function FirstRec() As Boolean
        <System.Runtime.InteropServices.DispId(1610809383)> Function NextRec() As Boolean

        ''' <summary>
        ''' The same rule applies as in _DescDat: this pair stays after the methods to keep its
        ''' vtable slots.
        ''' </summary>
        <System.Runtime.InteropServices.DispId(1745027115)> Property TrtmFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027114)> Property Trtm() As System.DateTime
    End Interface

    ''' <summary>
    ''' _DescGrp has its own Guid and a shorter layout than the other two interfaces.
    ''' </summary>
    <System.Runtime.InteropServices.ComImport()> _
    <System.Runtime.InteropServices.Guid("F360C5ED-594B-4008-ACDD-5C0023CCF47D")> _
    <System.Runtime.InteropServices.TypeIdentifier()> _
    Public Interface _DescGrp
        ''' <summary>
        ''' _DescGrp has one data field fewer, so its numbering starts two lower. Buffer is
        ''' 1745027094 here but 1745027096 in _DescDat and _DeptInf.
        ''' </summary>
        <System.Runtime.InteropServices.DispId(1745027094)> Property Buffer() As System.Int32
        ''' <summary>
        ''' Dsgp is the first field after Buffer here but the fourth in _DescDat. Its DispId is
        ''' 1745027092 here and 1745027088 there.
        ''' </summary>
        <System.Runtime.InteropServices.DispId(1745027093)> Property DsgpFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027092)> Property Dsgp() As System.Int32
        <System.Runtime.InteropServices.DispId(1745027091)> Property CrtmFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027090)> Property Crtm() As System.DateTime
        <System.Runtime.InteropServices.DispId(1745027089)> Property EdtmFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027088)> Property Edtm() As System.DateTime
        <System.Runtime.InteropServices.DispId(1745027087)> Property NameFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027086)> Property Name() As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> System.String
        <System.Runtime.InteropServices.DispId(1745027085)> Property TextFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027084)> Property Text() As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> System.String
        <System.Runtime.InteropServices.DispId(1745027083)> Property AbbrFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027082)> Property Abbr() As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> System.String
        <System.Runtime.InteropServices.DispId(1745027081)> Property FctrFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027080)> Property Fctr() As System.Double
        <System.Runtime.InteropServices.DispId(1745027079)> Property UserFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027078)> Property User() As System.Int32
        <System.Runtime.InteropServices.DispId(1745027077)> Property DsblFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027076)> Property Dsbl() As System.Int32
        <System.Runtime.InteropServices.DispId(1745027075)> Property RfcFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027074)> Property Rfc() As System.Int32

        ''' <summary>
        ''' Method DispIds are also two lower here. Add is 1610809370, and 1610809372, which is Add
        ''' in the sibling interfaces, is Edit. Copying a method declaration from a sibling without
        ''' fixing its DispId would send late-bound calls to the wrong method.
        ''' </summary>
        <System.Runtime.InteropServices.DispId(1610809370)> Function Add(<System.Runtime.InteropServices.InAttribute()> <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database, <System.Runtime.InteropServices.InAttribute()> <System.Runtime.InteropServices.Optional()> ByVal Options As DatabaseAddConstants) As Boolean
        <System.Runtime.InteropServices.DispId(1610809372)> Function Edit(<System.Runtime.InteropServices.InAttribute()> <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database) As Boolean
        <System.Runtime.InteropServices.DispId(1610809375)> Function Find(<System.Runtime.InteropServices.InAttribute()> <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database, <System.Runtime.InteropServices.InAttribute()> <System.Runtime.InteropServices.Optional()> ByVal Options As System.Int32) As Boolean
        ''' <summary>
        ''' AddRec takes DescGrp. Its DispId is 1610809378, and FirstRec and NextRec follow at
        ''' 1610809380 and 1610809381, each two below the siblings.
        ''' </summary>
        <System.Runtime.InteropServices.DispId(1610809378)> Sub AddRec(<System.Runtime.InteropServices.InAttribute()> <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal Value As DescGrp)
        <System.Runtime.InteropServices.DispId(1610809380)> Function FirstRec() As Boolean
        <System.Runtime.InteropServices.DispId(1610809381)> Function NextRec() As Boolean

        ''' <summary>
        ''' TrtmFlag and Trtm are 1745027113 and 1745027112 here, two below the siblings. Like
        ''' theirs, they stay last so the earlier vtable slots keep their places.
        ''' </summary>
        <System.Runtime.InteropServices.DispId(1745027113)> Property TrtmFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027112)> Property Trtm() As System.DateTime
    End Interface

End Namespace
