' Declares COM interfaces that let .NET code reach objects of an external COM component. Each
' interface exposes typed field properties, most paired with a flag property of type
' SQLFlagConstants, plus Boolean methods that take a Database. Because each interface carries
' ComImport, a Guid and TypeIdentifier, the runtime matches it to the component's interface by
' GUID rather than by assembly identity, so the GUID strings must stay exactly as written. Option
' Strict On is why the optional enum defaults use an explicit CType.
Option Explicit On
Option Strict On
Imports System.Runtime.InteropServices

Namespace Interop.quameTo

''' <summary>
''' With no InterfaceType attribute the runtime treats the interface as dual, so managed calls go
''' through vtable slots in declaration order as well as through the DispId values; reordering,
''' inserting or removing members would send calls to the wrong server method.
''' </summary>
<ComImport, Guid("8B44A3A4-E3DD-4F58-9408-746FE6270F8E"), TypeIdentifier>
Public Interface _DescDat
    <DispId(1610809370)> Sub Clear()
    ''' <summary>
    ''' Each Flag property of type SQLFlagConstants sits directly above the value property it is
    ''' named after; Fctr has no flag partner in this interface.
    ''' </summary>
    <DispId(1745027095)> Property DescFlag() As SQLFlagConstants
    <DispId(1745027094)> Property Desc() As Integer
    <DispId(1745027089)> Property DsgpFlag() As SQLFlagConstants
    <DispId(1745027088)> Property Dsgp() As Integer
    <DispId(1745027087)> Property NameFlag() As SQLFlagConstants
    ''' <summary>
    ''' MarshalAs BStr makes the string cross the boundary as a COM BSTR, which the interop
    ''' marshaler converts to and from a .NET String on every get and set.
    ''' </summary>
    <DispId(1745027086)> Property Name() As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(1745027080)> Property Fctr() As Double
    ''' <summary>
    ''' Options defaults to the DatabaseAddConstants value zero. Under Option Strict On an Integer
    ''' literal cannot convert implicitly to an enum, hence the CType, and a CType of a literal
    ''' still counts as the constant that an optional default requires.
    ''' </summary>
    <DispId(1610809372)> Function Add(<[In], MarshalAs(UnmanagedType.Interface)> ByVal DB As Database, <[In]> Optional ByVal Options As DatabaseAddConstants = CType(0, DatabaseAddConstants)) As Boolean
    ''' <summary>
    ''' Find's Options is a plain Integer rather than an enum, so any integer passes through on the
    ''' managed side unchecked; omitting it sends 0.
    ''' </summary>
    <DispId(1610809377)> Function Find(<[In], MarshalAs(UnmanagedType.Interface)> ByVal DB As Database, <[In]> Optional ByVal Options As Integer = 0) As Boolean
    ''' <summary>
    ''' UnmanagedType.Struct marshals the result as a VARIANT, so the returned Object may hold any
    ''' variant type; under Option Strict On callers must convert it explicitly rather than assume
    ''' Integer.
    ''' </summary>
    <DispId(1745027072)> ReadOnly Property CountRec() As <MarshalAs(UnmanagedType.Struct)> Object
    ''' <summary>
    ''' AddRec takes the DescDat type rather than the _DescDat interface, and
    ''' UnmanagedType.Interface sends it across as a COM interface pointer.
    ''' </summary>
    <DispId(1610809380)> Sub AddRec(<[In], MarshalAs(UnmanagedType.Interface)> ByVal Value As DescDat)
    ''' <summary>
    ''' FirstRec and NextRec take no arguments and return only a Boolean, so any position they move
    ''' is held inside the COM object, and the Boolean is the caller's only result from each call.
    ''' </summary>
    <DispId(1610809382)> Function FirstRec() As Boolean
    <DispId(1610809383)> Function NextRec() As Boolean
End Interface

''' <summary>
''' The same layout rules apply here. DispIds are scoped per interface, so reusing numbers across
''' interfaces, such as those for CountRec and Name, causes no clash.
''' </summary>
<ComImport, Guid("F360C5ED-594B-4008-ACDD-5C0023CCF47D"), TypeIdentifier>
Public Interface _DescGrp
    <DispId(1610809368)> Sub Clear()
    <DispId(1745027093)> Property DsgpFlag() As SQLFlagConstants
    <DispId(1745027092)> Property Dsgp() As Integer
    <DispId(1745027087)> Property NameFlag() As SQLFlagConstants
    <DispId(1745027086)> Property Name() As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(1745027080)> Property Fctr() As Double
    <DispId(1610809370)> Function Add(<[In], MarshalAs(UnmanagedType.Interface)> ByVal DB As Database, <[In]> Optional ByVal Options As DatabaseAddConstants = CType(0, DatabaseAddConstants)) As Boolean
    <DispId(1610809375)> Function Find(<[In], MarshalAs(UnmanagedType.Interface)> ByVal DB As Database, <[In]> Optional ByVal Options As Integer = 0) As Boolean
    <DispId(1745027072)> ReadOnly Property CountRec() As <MarshalAs(UnmanagedType.Struct)> Object
    <DispId(1610809378)> Sub AddRec(<[In], MarshalAs(UnmanagedType.Interface)> ByVal Value As DescGrp)
    <DispId(1610809380)> Function FirstRec() As Boolean
    <DispId(1610809381)> Function NextRec() As Boolean
End Interface

''' <summary>
''' This interface declares neither Clear nor Add, so through it objects can only be found and
''' iterated, not inserted.
''' </summary>
<ComImport, Guid("6F332A1A-7320-49D0-9437-6FD3946C9B76"), TypeIdentifier>
Public Interface _DocInf
    <DispId(1745027095)> Property IdFlag() As SQLFlagConstants
    <DispId(1745027094)> Property Id() As Integer
    <DispId(1745027089)> Property NameFlag() As SQLFlagConstants
    <DispId(1745027088)> Property Name() As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(1610809377)> Function Find(<[In], MarshalAs(UnmanagedType.Interface)> ByVal DB As Database, <[In]> Optional ByVal Options As Integer = 0) As Boolean
    <DispId(1745027072)> ReadOnly Property CountRec() As <MarshalAs(UnmanagedType.Struct)> Object
    <DispId(1610809380)> Sub AddRec(<[In], MarshalAs(UnmanagedType.Interface)> ByVal Value As DocInf)
    <DispId(1610809382)> Function FirstRec() As Boolean
    <DispId(1610809383)> Function NextRec() As Boolean
End Interface

<ComImport, Guid("81E4B50F-F1BF-40D5-8790-00058ECFBAE6"), TypeIdentifier>
Public Interface _EmplInf
    <DispId(1610809372)> Sub Clear()
    <DispId(1745027097)> Property EmplFlag() As SQLFlagConstants
    <DispId(1745027096)> Property Empl() As Integer
    <DispId(1745027095)> Property CrtmFlag() As SQLFlagConstants
    ''' <summary>
    ''' Date properties cross as COM DATE values, which the marshaler converts to and from .NET
    ''' Date.
    ''' </summary>
    <DispId(1745027094)> Property Crtm() As Date
    <DispId(1745027093)> Property EdtmFlag() As SQLFlagConstants
    <DispId(1745027092)> Property Edtm() As Date
    ''' <summary>
    ''' Name has no companion NameFlag here, unlike in the other interfaces that declare Name.
    ''' </summary>
    <DispId(1745027088)> Property Name() As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(1745027087)> Property EpidFlag() As SQLFlagConstants
    <DispId(1745027086)> Property Epid() As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(1745027080)> Property Fctr() As Double
    <DispId(1610809374)> Function Add(<[In], MarshalAs(UnmanagedType.Interface)> ByVal DB As Database, <[In]> Optional ByVal Options As DatabaseAddConstants = CType(0, DatabaseAddConstants)) As Boolean
    <DispId(1610809379)> Function Find(<[In], MarshalAs(UnmanagedType.Interface)> ByVal DB As Database, <[In]> Optional ByVal Options As Integer = 0) As Boolean
    <DispId(1745027072)> ReadOnly Property CountRec() As <MarshalAs(UnmanagedType.Struct)> Object
    <DispId(1610809382)> Sub AddRec(<[In], MarshalAs(UnmanagedType.Interface)> ByVal Value As EmplInf)
    <DispId(1610809384)> Function FirstRec() As Boolean
    <DispId(1610809385)> Function NextRec() As Boolean
End Interface

''' <summary>
''' This interface offers Add, Edit and Find but none of CountRec, AddRec, FirstRec or NextRec, so
''' no iteration is available through it.
''' </summary>
<ComImport, Guid("A5CEA6C8-AE69-4FE5-A337-8A4D521B981F"), TypeIdentifier>
Public Interface _EmplSec
    <DispId(1610809376)> Sub Clear()
    <DispId(1745027101)> Property EmplFlag() As SQLFlagConstants
    <DispId(1745027100)> Property Empl() As Integer
    <DispId(1745027099)> Property CrtmFlag() As SQLFlagConstants
    <DispId(1745027098)> Property Crtm() As Date
    <DispId(1745027097)> Property EdtmFlag() As SQLFlagConstants
    <DispId(1745027096)> Property Edtm() As Date
    <DispId(1745027095)> Property CodeFlag() As SQLFlagConstants
    <DispId(1745027094)> Property Code() As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(1745027093)> Property PwdFlag() As SQLFlagConstants
    <DispId(1745027092)> Property Pwd() As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(1745027091)> Property ChtmFlag() As SQLFlagConstants
    <DispId(1745027090)> Property Chtm() As Date
    <DispId(1745027089)> Property ActmFlag() As SQLFlagConstants
    <DispId(1745027088)> Property Actm() As Date
    <DispId(1745027087)> Property SecuFlag() As SQLFlagConstants
    <DispId(1745027086)> Property Secu() As Integer
    <DispId(1745027085)> Property RtryFlag() As SQLFlagConstants
    <DispId(1745027084)> Property Rtry() As Integer
    <DispId(1745027083)> Property RttmFlag() As SQLFlagConstants
    <DispId(1745027082)> Property Rttm() As Date
    <DispId(1745027081)> Property LockedFlag() As SQLFlagConstants
    <DispId(1745027080)> Property Locked() As Date
    <DispId(1745027079)> Property UserFlag() As SQLFlagConstants
    <DispId(1745027078)> Property User() As Integer
    <DispId(1610809378)> Function Add(<[In], MarshalAs(UnmanagedType.Interface)> ByVal DB As Database, <[In]> Optional ByVal Options As DatabaseAddConstants = CType(0, DatabaseAddConstants)) As Boolean
    ''' <summary>
    ''' Edit takes only the Database, with no Options parameter, unlike Add and Find.
    ''' </summary>
    <DispId(1610809380)> Function Edit(<[In], MarshalAs(UnmanagedType.Interface)> ByVal DB As Database) As Boolean
    <DispId(1610809383)> Function Find(<[In], MarshalAs(UnmanagedType.Interface)> ByVal DB As Database, <[In]> Optional ByVal Options As Integer = 0) As Boolean
End Interface

<ComImport, Guid("1814F710-AEC9-4FB4-8248-28E5388752C6"), TypeIdentifier>
Public Interface _EmplXtr
    <DispId(1610809376)> Sub Clear()
    ''' <summary>
    ''' Xtra is the only field in this interface without a Flag companion.
    ''' </summary>
    <DispId(1745027100)> Property Xtra() As Integer
    <DispId(1745027095)> Property EmplFlag() As SQLFlagConstants
    <DispId(1745027094)> Property Empl() As Integer
    <DispId(1745027093)> Property TypFlag() As SQLFlagConstants
    <DispId(1745027092)> Property Typ() As Integer
    <DispId(1745027091)> Property Var1Flag() As SQLFlagConstants
    <DispId(1745027090)> Property Var1() As Integer
    <DispId(1745027089)> Property Var2Flag() As SQLFlagConstants
    <DispId(1745027088)> Property Var2() As Integer
    <DispId(1745027083)> Property Str1Flag() As SQLFlagConstants
    <DispId(1745027082)> Property Str1() As <MarshalAs(UnmanagedType.BStr)> String
    <DispId(1610809378)> Function Add(<[In], MarshalAs(UnmanagedType.Interface)> ByVal DB As Database, <[In]> Optional ByVal Options As DatabaseAddConstants = CType(0, DatabaseAddConstants)) As Boolean
    <DispId(1610809380)> Function Edit(<[In], MarshalAs(UnmanagedType.Interface)> ByVal DB As Database) As Boolean
    ''' <summary>
    ''' Delete, like Edit, takes just the Database; this is the only interface here that declares
    ''' Delete.
    ''' </summary>
    <DispId(1610809381)> Function Delete(<[In], MarshalAs(UnmanagedType.Interface)> ByVal DB As Database) As Boolean
    <DispId(1610809383)> Function Find(<[In], MarshalAs(UnmanagedType.Interface)> ByVal DB As Database, <[In]> Optional ByVal Options As Integer = 0) As Boolean
End Interface

End Namespace
