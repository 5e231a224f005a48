' Declares seven COM interfaces that let .NET code work with record objects implemented in a COM
' component. Each one pairs typed field properties with record operations that take a Database
' object. Every interface is imported by GUID and marked as a type identifier, so the runtime
' binds it to the COM object's interface through that GUID rather than through assembly identity.
' A caller sets field properties, then passes a Database to AddBuffer, Find or Delete. FirstRec
' and NextRec take no arguments, so any state they act on is kept inside the COM object between
' calls.
Imports System.Runtime.InteropServices

Namespace Interop.quameTo



    ''' <summary>
    ''' Declaration order matters. With no InterfaceType attribute the interface is treated as dual,
    ''' and the runtime builds its vtable from the members in the order written. Reordering,
    ''' inserting or removing members would send calls to the wrong slot. The DispId values are what
    ''' a caller uses when it reaches the object through IDispatch instead.
    ''' </summary>
    <ComImport(), _
         Guid("66C09FD0-6393-410A-9FCA-93695BFFD7F5"), _
         TypeIdentifier()> _
    Public Interface _SmplReqCoVal


        ''' <summary>
        ''' Clear takes no arguments and returns nothing, so whatever it resets is state held inside
        ''' the COM object, not anything on the .NET side.
        ''' </summary>
        <DispId(&H60030018)> _
        Sub Clear()

        ''' <summary>
        ''' Each Property here has both a getter and a setter. COM exposes these as a get/put pair
        ''' under one DispId, and they take two consecutive vtable slots.
        ''' </summary>
        <DispId(&H68030016)> _
        Property Buffer() As Integer

        <DispId(&H6803000F)> _
        Property CoacFlag() As SQLFlagConstants

        <DispId(&H6803000E)> _
        Property Coac() As Integer

        <DispId(&H6803000C)> _
        Property Ndx() As Integer

        <DispId(&H6803000A)> _
        Property Typ() As Integer

        <DispId(&H68030008)> _
        Property Cmp() As Integer

        ''' <summary>
        ''' DB is passed in only, as a COM interface pointer rather than a variant. Options carries
        ''' the InteropServices Optional attribute rather than a VB Optional default, so no default
        ''' value is defined on the .NET side.
        ''' </summary>
        <DispId(&H6003001B)> _
        Function AddBuffer( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database, _
 <[Optional](), [In]()> ByVal Options As DatabaseAddConstants) As Boolean

        ''' <summary>
        ''' No key parameter is passed, so any choice of what to delete must come from state already
        ''' held by this object or by DB.
        ''' </summary>
        <DispId(&H6003001D)> _
        Function Delete( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database) As Boolean

        ''' <summary>
        ''' Here Options is a plain Integer rather than the enumeration used by AddBuffer, so any
        ''' value can be passed without conversion.
        ''' </summary>
        <DispId(&H6003001F)> _
        Function Find( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database, _
 <[Optional](), [In]()> ByVal Options As Integer) As Boolean


        ''' <summary>
        ''' Count is the interface's default property, and because it is parameterized, VB lets a
        ''' caller read it as obj(db). The result comes back as a VARIANT boxed into Object, so it
        ''' must be converted, for example with CInt, before numeric use.
        ''' </summary>
        <DispId(&H68030001)> _
        Default ReadOnly Property Count( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database) _
        As <MarshalAs(UnmanagedType.Struct)> Object

        ''' <summary>
        ''' Value is another record object of the same kind, passed as a COM interface pointer.
        ''' Because it is marked In, the caller's variable is not replaced by the call.
        ''' </summary>
        <DispId(&H60030021)> _
        Sub UpdateRec( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal Value As SmplReqCoVal)

        <DispId(&H60030022)> _
        Sub AddRec( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal Value As SmplReqCoVal)

        ''' <summary>
        ''' FirstRec and NextRec both return a Boolean and take no arguments. Whatever record or
        ''' position they act on therefore lives in the COM object, not in anything passed from
        ''' .NET.
        ''' </summary>
        <DispId(&H60030024)> _
        Function FirstRec() As Boolean

        <DispId(&H60030025)> _
        Function NextRec() As Boolean

    End Interface


    ''' <summary>
    ''' _SmplReqCoact declares the same operations as the other interfaces but has no Count
    ''' property, so no count can be read through this interface.
    ''' </summary>
    <ComImport(), _
         Guid("7485CE8B-4EEC-4847-B1D3-F4F76EFEAFB5"), _
         TypeIdentifier()> _
    Public Interface _SmplReqCoact


        <DispId(&H60030016)> _
        Sub Clear()

        <DispId(&H68030014)> _
        Property Buffer() As Integer

        <DispId(&H68030012)> _
        Property Coac() As Integer

        <DispId(&H6803000D)> _
        Property SreqFlag() As SQLFlagConstants

        <DispId(&H6803000C)> _
        Property Sreq() As Integer

        <DispId(&H6803000A)> _
        Property Ndx() As Integer

        ''' <summary>
        ''' Logic is marshaled as a BSTR. The runtime converts between a .NET String and a COM
        ''' length-prefixed string on every get and set.
        ''' </summary>
        <DispId(&H68030008)> _
        Property Logic() As <MarshalAs(UnmanagedType.BStr)> String

        <DispId(&H60030019)> _
        Function AddBuffer( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database, _
 <[Optional](), [In]()> ByVal Options As DatabaseAddConstants) As Boolean

        <DispId(&H6003001B)> _
        Function Delete( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database) As Boolean

        <DispId(&H6003001D)> _
        Function Find( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database, _
 <[Optional](), [In]()> ByVal Options As Integer) As Boolean

        <DispId(&H6003001F)> _
        Sub UpdateRec( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal Value As SmplReqCoact)

        <DispId(&H60030020)> _
        Sub AddRec( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal Value As SmplReqCoact)

        <DispId(&H60030022)> _
        Function FirstRec() As Boolean

        <DispId(&H60030023)> _
        Function NextRec() As Boolean

    End Interface


    ''' <summary>
    ''' DispIds are fixed by the COM type. They must be copied exactly and cannot be renumbered to
    ''' close the gaps between them.
    ''' </summary>
    <ComImport(), _
         Guid("7E1A89DE-1922-4D1C-AF87-199C1A46B9C1"), _
         TypeIdentifier()> _
    Public Interface _SmplReqDesc


        <DispId(&H6003001E)> _
        Sub Clear()

        <DispId(&H6803001C)> _
        Property Buffer() As Integer

        <DispId(&H68030015)> _
        Property SreqFlag() As SQLFlagConstants

        <DispId(&H68030014)> _
        Property Sreq() As Integer

        <DispId(&H68030012)> _
        Property Typ() As Integer

        <DispId(&H68030010)> _
        Property Group() As Integer

        <DispId(&H6803000E)> _
        Property Item() As Integer

        <DispId(&H6803000C)> _
        Property Dndx() As Integer

        <DispId(&H6803000A)> _
        Property Required() As Integer

        <DispId(&H68030008)> _
        Property Locked() As Integer

        <DispId(&H60030021)> _
        Function AddBuffer( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database, _
 <[Optional](), [In]()> ByVal Options As DatabaseAddConstants) As Boolean

        <DispId(&H60030023)> _
        Function Delete( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database) As Boolean

        <DispId(&H60030025)> _
        Function Find( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database, _
 <[Optional](), [In]()> ByVal Options As Integer) As Boolean


        ''' <summary>
        ''' This is the same VARIANT-returning default property as in _SmplReqCoVal, so reading
        ''' obj(db) yields an Object that needs conversion.
        ''' </summary>
        <DispId(&H68030001)> _
        Default ReadOnly Property Count( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database) _
        As <MarshalAs(UnmanagedType.Struct)> Object

        <DispId(&H60030027)> _
        Sub UpdateRec( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal Value As SmplReqDesc)

        <DispId(&H60030028)> _
        Sub AddRec( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal Value As SmplReqDesc)

        <DispId(&H6003002A)> _
        Function FirstRec() As Boolean

        <DispId(&H6003002B)> _
        Function NextRec() As Boolean

    End Interface


    ''' <summary>
    ''' The operations mirror those of the other interfaces but are separate declarations. Each
    ''' interface has its own GUID, and UpdateRec and AddRec are typed per record kind, so one
    ''' interface cannot stand in for another.
    ''' </summary>
    <ComImport(), _
         Guid("37AFB296-2682-4535-8771-80535C832D4F"), _
         TypeIdentifier()> _
    Public Interface _SmplReqLopt


        <DispId(&H60030016)> _
        Sub Clear()

        <DispId(&H68030014)> _
        Property Buffer() As Integer

        <DispId(&H6803000D)> _
        Property SreqFlag() As SQLFlagConstants

        <DispId(&H6803000C)> _
        Property Sreq() As Integer

        <DispId(&H6803000A)> _
        Property Typ() As Integer

        <DispId(&H68030008)> _
        Property Opt() As Integer

        <DispId(&H60030019)> _
        Function AddBuffer( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database, _
 <[Optional](), [In]()> ByVal Options As DatabaseAddConstants) As Boolean

        <DispId(&H6003001B)> _
        Function Delete( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database) As Boolean

        <DispId(&H6003001D)> _
        Function Find( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database, _
 <[Optional](), [In]()> ByVal Options As Integer) As Boolean


        <DispId(&H68030001)> _
        Default ReadOnly Property Count( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database) _
        As <MarshalAs(UnmanagedType.Struct)> Object

        <DispId(&H6003001F)> _
        Sub UpdateRec( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal Value As SmplReqLopt)

        <DispId(&H60030020)> _
        Sub AddRec( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal Value As SmplReqLopt)

        <DispId(&H60030022)> _
        Function FirstRec() As Boolean

        <DispId(&H60030023)> _
        Function NextRec() As Boolean

    End Interface


    ''' <summary>
    ''' Its Lstr property is a BSTR string, marshaled the same way as Logic in _SmplReqCoact.
    ''' </summary>
    <ComImport(), _
         Guid("6197D493-5C2B-477A-A4AF-3E11269F4003"), _
         TypeIdentifier()> _
    Public Interface _SmplReqOpt


        <DispId(&H60030016)> _
        Sub Clear()

        <DispId(&H68030014)> _
        Property Buffer() As Integer

        <DispId(&H6803000D)> _
        Property SreqFlag() As SQLFlagConstants

        <DispId(&H6803000C)> _
        Property Sreq() As Integer

        <DispId(&H6803000A)> _
        Property Typ() As Integer

        ''' <summary>
        ''' Each get allocates a new .NET String from the returned BSTR, so repeated reads do not
        ''' share one instance.
        ''' </summary>
        <DispId(&H68030008)> _
        Property Lstr() As <MarshalAs(UnmanagedType.BStr)> String

        <DispId(&H60030019)> _
        Function AddBuffer( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database, _
 <[Optional](), [In]()> ByVal Options As DatabaseAddConstants) As Boolean

        <DispId(&H6003001B)> _
        Function Delete( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database) As Boolean

        <DispId(&H6003001D)> _
        Function Find( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database, _
 <[Optional](), [In]()> ByVal Options As Integer) As Boolean


        <DispId(&H68030001)> _
        Default ReadOnly Property Count( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database) _
        As <MarshalAs(UnmanagedType.Struct)> Object

        <DispId(&H6003001F)> _
        Sub UpdateRec( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal Value As SmplReqOpt)

        <DispId(&H60030020)> _
        Sub AddRec( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal Value As SmplReqOpt)

        <DispId(&H60030022)> _
        Function FirstRec() As Boolean

        <DispId(&H60030023)> _
        Function NextRec() As Boolean

        ''' <summary>
        ''' Ndx is declared after NextRec here, whereas the other interfaces place it among the
        ''' field properties. Since the vtable follows declaration order, it must stay last to keep
        ''' every slot aligned with the COM object.
        ''' </summary>
        <DispId(&H68030026)> _
        Property Ndx() As Integer

    End Interface


    ''' <summary>
    ''' _SmplReqPart and _SmplReqPrcs use identical member order and DispIds. They differ only in
    ''' GUID, in the name of their single extra field, and in the record type accepted by UpdateRec
    ''' and AddRec.
    ''' </summary>
    <ComImport(), _
         Guid("FDC13FDB-1C51-43F1-A004-C080F3DFD669"), _
         TypeIdentifier()> _
    Public Interface _SmplReqPart


        <DispId(&H60030014)> _
        Sub Clear()

        <DispId(&H68030012)> _
        Property Buffer() As Integer

        <DispId(&H6803000B)> _
        Property SreqFlag() As SQLFlagConstants

        <DispId(&H6803000A)> _
        Property Sreq() As Integer

        <DispId(&H68030008)> _
        Property Part() As Integer

        <DispId(&H60030017)> _
        Function AddBuffer( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database, _
 <[Optional](), [In]()> ByVal Options As DatabaseAddConstants) As Boolean

        <DispId(&H60030019)> _
        Function Delete( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database) As Boolean

        <DispId(&H6003001B)> _
        Function Find( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database, _
 <[Optional](), [In]()> ByVal Options As Integer) As Boolean


        <DispId(&H68030001)> _
        Default ReadOnly Property Count( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database) _
        As <MarshalAs(UnmanagedType.Struct)> Object

        <DispId(&H6003001D)> _
        Sub UpdateRec( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal Value As SmplReqPart)

        <DispId(&H6003001E)> _
        Sub AddRec( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal Value As SmplReqPart)

        <DispId(&H60030020)> _
        Function FirstRec() As Boolean

        <DispId(&H60030021)> _
        Function NextRec() As Boolean

    End Interface


    ''' <summary>
    ''' The GUID is what identifies the interface at run time, so this interface and _SmplReqPart
    ''' cannot be cast to each other despite matching layouts. A COM object that answers for one IID
    ''' need not support the other.
    ''' </summary>
    <ComImport(), _
         Guid("04E72742-B297-482E-8C42-F9C182972C20"), _
         TypeIdentifier()> _
    Public Interface _SmplReqPrcs


        <DispId(&H60030014)> _
        Sub Clear()

        <DispId(&H68030012)> _
        Property Buffer() As Integer

        <DispId(&H6803000B)> _
        Property SreqFlag() As SQLFlagConstants

        <DispId(&H6803000A)> _
        Property Sreq() As Integer

        <DispId(&H68030008)> _
        Property Prcs() As Integer

        <DispId(&H60030017)> _
        Function AddBuffer( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database, _
 <[Optional](), [In]()> ByVal Options As DatabaseAddConstants) As Boolean

        <DispId(&H60030019)> _
        Function Delete( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database) As Boolean

        <DispId(&H6003001B)> _
        Function Find( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database, _
 <[Optional](), [In]()> ByVal Options As Integer) As Boolean

        ''' <summary>
        ''' The DB argument is marshaled as an interface pointer and the result as a VARIANT,
        ''' matching the Count property of the other interfaces that declare one.
        ''' </summary>
        <DispId(&H68030001)> _
        Default ReadOnly Property Count( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal DB As Database) _
        As <MarshalAs(UnmanagedType.Struct)> Object

        <DispId(&H6003001D)> _
        Sub UpdateRec( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal Value As SmplReqPrcs)

        <DispId(&H6003001E)> _
        Sub AddRec( _
 <MarshalAs(UnmanagedType.Interface), [In]()> ByVal Value As SmplReqPrcs)

        <DispId(&H60030020)> _
        Function FirstRec() As Boolean

        ''' <summary>
        ''' NextRec returns its Boolean through COM like FirstRec, and it occupies the final vtable
        ''' slot of this interface.
        ''' </summary>
        <DispId(&H60030021)> _
        Function NextRec() As Boolean

    End Interface

End Namespace
