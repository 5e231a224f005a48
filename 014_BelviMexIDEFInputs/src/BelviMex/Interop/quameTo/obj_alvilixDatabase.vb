' Declares the constants and COM interfaces through which the program talks to an external
' database component. _Database is the connection, with connect, authenticate and error-posting
' members. Record interfaces (_EmplInf, _EmplSec, _EvntInf, _SgrpInf, _SmplReq) pair each
' searchable field with a SQLFlagConstants flag and offer Find, NextRec or Add methods that take
' that connection. In the Utilities code a record is queried by setting a field and its flag,
' calling Find with a connected, authenticated Database, and then reading fields back. Every type
' carries TypeIdentifier, so the runtime can treat it as equivalent to identically identified
' types in other assemblies.
Imports BelviMex.IDEF.Inputs
Imports System.Runtime
Imports System.Runtime.InteropServices

Namespace Global.BelviMex.Interop.quameTo

#Region "Constants"

    ''' <summary>
    ''' The three user values are single bits (1, 2, 4), and DBConnect_SystemUser is &amp;HFF, which
    ''' covers all of them. DBConnect_ShowDialog is the next bit above that byte, so it can be Or-ed
    ''' onto any user value without overlap; for example, DBConnect_SPCUser Or DBConnect_ShowDialog
    ''' = 257.
    ''' </summary>
    <TypeIdentifier("160480cc-77a3-42de-9eda-e5109308a421", "BelviMex.Interop.quameTo.ConnectionTypes")> _
    <Guid("C0E7EB02-A95A-4091-BD04-7BBD28BFDDA3")> _
Public Enum ConnectionTypes
        DBConnect_SPCUser = 1
        DBConnect_GTSUser = 2
        DBConnect_MSAUser = 4
        DBConnect_SystemUser = 255
        DBConnect_ShowDialog = 256 '&H100
    End Enum

    ''' <summary>
    ''' Posting choices sit in the low nibble and logging choices in bit 12 and up, so one of each
    ''' can be Or-ed into one argument. PostAllErrors (&amp;HF) contains both Post bits, and LogAll
    ''' (&amp;HFFFFF000, negative as a signed Integer) contains both Log bits. PostNoErrors and
    ''' LogNoErrors share 0, so a zero value shown as text may carry either name.
    ''' </summary>
    <TypeIdentifier("160480cc-77a3-42de-9eda-e5109308a421", "BelviMex.Interop.quameTo.DatabaseAccessErrorConstants")> _
    <Guid("B4BB7A37-B0F5-4371-9D3B-E8CA8C8929D9")> _
    Public Enum DatabaseAccessErrorConstants
        PostNoErrors = 0 ' &H0
        PostErrorsOnly = 1 '&H1
        PostWarningsOnly = 2    '&H2
        PostAllErrors = 15  '&HF
        LogNoErrors = 0  '&H0
        LogErrorsOnly = 4096    '&H1000
        LogWarningsOnly = 8192  '&H2000
        LogAll = -4096  '&HFFFFF000
    End Enum

    <Guid("2CB2E0D5-07B8-44AD-8D1F-9176E310A4E2")> _
    <TypeIdentifier("160480cc-77a3-42de-9eda-e5109308a421", "BelviMex.Interop.quameTo.DatabaseAddConstants")> _
    Public Enum DatabaseAddConstants
        ''' <summary>
        ''' Bits 29 and 30 do not overlap, so both can be passed together as the Options of
        ''' _EmplInf.Add; the default Options of 0 sets neither.
        ''' </summary>
        NoAutomaticID = 536870912 '&H20000000
        NoAutomaticDate = 1073741824    '&H40000000
    End Enum

    ''' <summary>
    ''' Values 1 to 9 are comparison codes, not independent bits: WhereGreaterEqual (3) is
    ''' WhereEqual Or WhereGreater, WhereLessEqual (5) is WhereEqual Or WhereLess, and WhereNotEqual
    ''' (6) is WhereGreater Or WhereLess. ReturnField, UpdateField, ReturnItemData and the two
    ''' OrderBy values each use a bit from 16 upward, so none collides with a comparison code.
    ''' </summary>
    <TypeIdentifier("160480cc-77a3-42de-9eda-e5109308a421", "BelviMex.Interop.quameTo.SQLFlagConstants")> _
    <Guid("A5075C9F-1045-43F4-928B-CB2D155D46F3")> _
    Public Enum SQLFlagConstants
        NoSQLFlags = 0  '&H0
        WhereEqual = 1  '&H1
        WhereGreater = 2    '&H2
        WhereGreaterEqual = 3   '&H3
        WhereLess = 4   '&H4
        WhereLessEqual = 5  '&H5
        WhereNotEqual = 6   '&H6
        WhereBitSet = 8 '&H8
        WhereBetween = 9    '&H9
        ReturnField = 16    '&H10
        UpdateField = 32    '&H20
        ReturnItemData = 64 '&H40
        OrderByAscending = 256  '&H100
        OrderByDescending = 512 '&H200
    End Enum

#End Region

    ''' <summary>
    ''' No InterfaceType attribute is given, so this imported interface is treated as dual and
    ''' early-bound calls go through vtable slots in declaration order. Reordering, adding or
    ''' removing members shifts those slots whatever the DispIds say.
    ''' </summary>
    <System.Runtime.InteropServices.ComImport()> <System.Runtime.InteropServices.TypeIdentifier()> <System.Runtime.InteropServices.GuidAttribute("BA462731-FBF1-4D34-A6B2-72A8BE7E6C76")> _
Public Interface _Database
        ''' <summary>
        ''' hWnd is marshaled as an in/out VARIANT and the result as a VARIANT, so the component may
        ''' replace the passed Object, and callers convert the returned Object themselves, as
        ''' AuthenticateToDB does with CBool.
        ''' </summary>
        <DispId(1610809358)> _
        Function Authenticate(<[In](), Out(), MarshalAs(UnmanagedType.Struct)> ByRef hWnd As Object) As <MarshalAs(UnmanagedType.Struct)> Object
        <DispId(1745027082)> _
        ReadOnly Property IsConnected() As Boolean
        <DispId(1745027080)> _
        Property DSN() As <MarshalAs(UnmanagedType.BStr)> String
        <DispId(1745027078)> _
        Property UserName() As <MarshalAs(UnmanagedType.BStr)> String
        ''' <summary>
        ''' Both arguments are optional and default to 0, so a bare Connect() passes zero options
        ''' and a zero owner value.
        ''' </summary>
        <DispId(1610809360)> _
        Function Connect(<[In](), [Optional]()> Optional ByVal Options As Integer = 0, <[In](), [Optional]()> Optional ByVal hWndOwner As Integer = 0) As Boolean
        <DispId(1610809361)> _
        Function Disconnect() As Boolean
        ''' <summary>
        ''' ConnectToDSN passes LogErrorsOnly here and discards the returned value.
        ''' </summary>
        <DispId(1610809366)> _
        Function PostErrors(<[In]()> ByVal Value As DatabaseAccessErrorConstants) As DatabaseAccessErrorConstants
        <DispId(1610809377)> _
        Function IsAuthenticated() As Boolean
    End Interface

    ''' <summary>
    ''' ResolveEmplInfName sets Epid with EpidFlag = WhereEqual, calls Find, and the caller then
    ''' reads Empl to see whether a row was loaded.
    ''' </summary>
    <System.Runtime.InteropServices.ComImport()> <System.Runtime.InteropServices.GuidAttribute("81E4B50F-F1BF-40D5-8790-00058ECFBAE6")> <System.Runtime.InteropServices.TypeIdentifier()> _
    Public Interface _EmplInf
        <DispId(1745027096)> _
        Property Empl() As Integer
        <DispId(1745027088)> _
        Property Name() As <MarshalAs(UnmanagedType.BStr)> String
        <DispId(1745027087)> _
        Property EpidFlag() As SQLFlagConstants
        <DispId(1745027086)> _
        Property Epid() As <MarshalAs(UnmanagedType.BStr)> String
        ''' <summary>
        ''' AddServiceCredentials relies on the default Options of 0 after filling only Epid and
        ''' Name.
        ''' </summary>
        <DispId(1610809374)> _
        Function Add(<[In](), MarshalAs(UnmanagedType.Interface)> ByVal DB As Database, <[In](), [Optional]()> Optional ByVal Options As DatabaseAddConstants = 0) As Boolean
        <DispId(1610809379)> _
        Function Find(<[In](), MarshalAs(UnmanagedType.Interface)> ByVal DB As Database, <[In](), [Optional]()> Optional ByVal Options As Integer = 0) As Boolean
    End Interface

    ''' <summary>
    ''' Uses the same field-plus-flag layout as _EmplInf, with Find taking the connection and
    ''' NextRec returning a Boolean.
    ''' </summary>
    <ComImport(), Guid("A5CEA6C8-AE69-4FE5-A337-8A4D521B981F"), TypeIdentifier()> _
    Public Interface _EmplSec

        <System.Runtime.InteropServices.DispId(1745027102)> Property Buffer() As Integer
        <System.Runtime.InteropServices.DispId(1745027100)> Property Empl() As Integer
        <System.Runtime.InteropServices.DispId(1610809383)> Function Find(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)> ByVal DB As Database, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OptionalAttribute()> Optional ByVal Options As Integer = 0) As Boolean
        <System.Runtime.InteropServices.DispId(1610809389)> Function NextRec() As Boolean
        <System.Runtime.InteropServices.DispId(1745027121)> Property TrtmFlag() As SQLFlagConstants
        <System.Runtime.InteropServices.DispId(1745027120)> Property Trtm() As Date



    End Interface

    ''' <summary>
    ''' TrtmFlag carries the SQLFlagConstants code for the Date in Trtm, in the same way EpidFlag
    ''' qualifies Epid.
    ''' </summary>
    <ComImport(), TypeIdentifier(), Guid("188C4C18-5543-4FC3-BAE3-213AF78F3085")> _
    Public Interface _EvntInf

        <DispId(1745027116)> Property Buffer() As Integer
        <DispId(1745027115)> Property EvntFlag() As SQLFlagConstants
        <DispId(1745027114)> Property Evnt() As Integer
        <DispId(1610809397)> Function Find(<InAttribute(), MarshalAsAttribute(UnmanagedType.Interface)> ByVal DB As Database, <InAttribute(), OptionalAttribute()> Optional ByVal Options As Integer = 0) As Boolean
        <DispId(1610809403)> Function NextRec() As Boolean
        <DispId(1745027135)> Property TrtmFlag() As SQLFlagConstants
        <DispId(1745027134)> Property Trtm() As Date

    End Interface

    <ComImport(), TypeIdentifier(), Guid("691D8AE9-7ADC-49BC-8C34-8A271112B7FA")> _
    Public Interface _SgrpInf

        <DispId(1745027108)> Property Buffer() As Integer
        <DispId(1745027107)> Property SgrpFlag() As SQLFlagConstants
        <DispId(1745027106)> Property Sgrp() As Integer
        <DispId(1610809389)> Function Find(<InAttribute(), MarshalAsAttribute(UnmanagedType.Interface)> ByVal DB As Database, <InAttribute(), OptionalAttribute()> Optional ByVal Options As Integer = 0) As Boolean
        <DispId(1610809395)> Function NextRec() As Boolean
        <DispId(1745027127)> Property TrtmFlag() As SQLFlagConstants
        <DispId(1745027126)> Property Trtm() As Date

    End Interface

    <ComImport(), TypeIdentifier(), Guid("6E3AF91E-5C4B-456E-BFFB-73C16DA59DC5")> _
    Public Interface _SmplReq

        <DispId(1745027106)> Property Buffer() As Integer
        <DispId(1745027105)> Property SreqFlag() As SQLFlagConstants
        <DispId(1745027104)> Property Sreq() As Integer
        <DispId(1610809387)> Function Find(<InAttribute(), MarshalAsAttribute(UnmanagedType.Interface)> ByVal DB As Database, <InAttribute(), OptionalAttribute()> Optional ByVal Options As Integer = 0) As Boolean
        <DispId(1610809393)> Function NextRec() As Boolean
        <DispId(1745027129)> Property TrtmFlag() As SQLFlagConstants
        <DispId(1745027128)> Property Trtm() As Date

    End Interface

End Namespace
