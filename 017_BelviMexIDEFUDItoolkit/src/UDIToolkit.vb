Imports System.Xml
Imports System.Xml.Linq
Imports System.Xml.XPath
Imports BelviMex.IDEF
Imports BelviMex.IDEF.SDKBase
Imports BelviMex.Interop

Partial Public Class UDIToolkit: Implements IDisposable

#Region "Interface Pointers"

    ''' <summary>
    ''' Only the constructor that takes an EventLogger sets this. After the parameterless
    ''' constructor it stays Nothing.
    ''' Logger for unsupported nodes. It must be set before any Parse method meets an unknown field
    ''' name, because every Case Else branch calls it directly.
    ''' </summary>
    Private moEventLogger As BelviMex.Diagnostics.EventLogger
    Private mblnVersionCalculated As Boolean
    Private mblnPF45OrHigher As Boolean
    ''' <summary>
    ''' There is one record per table. Each is built up field by field across calls and stays in its
    ''' field between calls, so values from several nodes add to the same record.
    ''' There is one record object per record type for the whole toolkit instance, so every field
    ''' parsed for a type lands on the same object until the field is replaced.
    ''' There is one pending record per table. Each Parse method fills only its own member, and
    ''' nothing here ties the keys of one record to those of another.
    ''' </summary>
    Private moiiaCoInf As quameTo.CoInf
    Private moiiaDivInf As quameTo.DivInf
    Private moiiaSiteInf As quameTo.SiteInf
    Private moiiaDeptInf As quameTo.DeptInf
    Private moiiaEmplInf As quameTo.EmplInf
    Private moiiaAreaInf As quameTo.AreaInf
    Private moiiaPrcsUnt As quameTo.PrcsUnt
    Private moiiaUnitTyp As quameTo.UnitTyp
    Private moiiaTestGrp As quameTo.TestGrp
    Private moiiaShftGrp As quameTo.ShftGrp
    Private moiiaShftDat As quameTo.ShftDat
    Private moiiaPrcsGrp As quameTo.PrcsGrp
    Private moiiaPartGrp As quameTo.PartGrp
    Private moiiaMeasTyp As quameTo.MeasTyp
    Private moiiaJobGrp As quameTo.JobGrp
    Private moiiaDescGrp As quameTo.DescGrp
    Private moiiaDescDat As quameTo.DescDat
    Private moiiaDefGrp As quameTo.DefGrp
    Private moiiaTestDat As quameTo.TestDat
    Private moiiaDefDat As quameTo.DefDat
    Private moiiaJobDat As quameTo.JobDat
    Private moiiaJobDsc As quameTo.JobDsc
    Private moiiaPartDat As quameTo.PartDat
    Private moiiaJobSum As quameTo.JobSum
    Private moiiaDefOpp As quameTo.DefOpp
    Private moiiaPartSn As quameTo.PartSn
    Private moiiaCacGrp As quameTo.CacGrp
    Private moiiaCacDat As quameTo.CacDat
    Private moiiaPrcsDat As quameTo.PrcsDat
    Private moiiaCtrlLim As quameTo.CtrlLim
    Private moiiaSpcMail As quameTo.SpcMail
    Private moiiaAccGrp As quameTo.AccGrp
    Private moiiaAccLink As quameTo.AccLink
    Private moiiaAccDat As quameTo.AccDat
    Private moiiaPartLot As quameTo.PartLot
    Private moiiaLotSum As quameTo.LotSum
    Private moiiaJobOp As quameTo.JobOp
    Private moiiaJobOpPrcs As quameTo.JobOpPrcs
    Private moiiaJobOpLot As quameTo.JobOpLot
    Private moiiaJobOpDsc As quameTo.JobOpDsc
    Private moiiaPartRev As quameTo.PartRev
    Private moiiaLimTyp As quameTo.LimTyp
    Private moiiaSpecLim As quameTo.SpecLim
    Private moiiaNetInf As quameTo.NetInf
    Private moiiaWkstInf As quameTo.WkstInf
    Private moiiaNccLim As quameTo.NccLim
    Private moiiaPrcsStateDef As quameTo.PrcsStateDef
    Private moiiaPrcsStateLog As quameTo.PrcsStateLog
    Private moiiaDetLim As quameTo.DetLim
    Private moiiaUser As quameTo.EmplInf

#End Region

    ' The following UDI Templates are not part of any document but are handled specifically within the UDI
#Region "Private UDI Templates"
    ''' <summary>
    ''' One template is created per table, eagerly, when the instance is built, so none of these
    ''' fields is ever Nothing.
    ''' </summary>
    Private moUDICoInf As UDICoInf = New UDICoInf
    Private moUDIDivInf As UDIDivInf = New UDIDivInf
    Private moUDISiteInf As UDISiteInf = New UDISiteInf
    Private moUDIDeptInf As UDIDeptInf = New UDIDeptInf
    Private moUDIEmplInf As UDIEmplInf = New UDIEmplInf
    Private moUDIAreaInf As UDIAreaInf = New UDIAreaInf
    Private moUDIPrcsUnt As UDIPrcsUnt = New UDIPrcsUnt
    Private moUDIUnitTyp As UDIUnitTyp = New UDIUnitTyp
    Private moUDITestGrp As UDITestGrp = New UDITestGrp
    Private moUDIShftGrp As UDIShftGrp = New UDIShftGrp
    Private moUDIShftDat As UDIShftDat = New UDIShftDat
    Private moUDIPrcsGrp As UDIPrcsGrp = New UDIPrcsGrp
    Private moUDIPartGrp As UDIPartGrp = New UDIPartGrp
    Private moUDIMeasTyp As UDIMeasTyp = New UDIMeasTyp
    Private moUDIJobGrp As UDIJobGrp = New UDIJobGrp
    Private moUDIDescGrp As UDIDescGrp = New UDIDescGrp
    Private moUDIDescDat As UDIDescDat = New UDIDescDat
    Private moUDIDefGrp As UDIDefGrp = New UDIDefGrp
    Private moUDITestDat As UDITestDat = New UDITestDat
    Private moUDIDefDat As UDIDefDat = New UDIDefDat
    Private moUDIJobDat As UDIJobDat = New UDIJobDat
    Private moUDIJobDsc As UDIJobDsc = New UDIJobDsc
    Private moUDIPartDat As UDIPartDat = New UDIPartDat
    Private moUDIJobSum As UDIJobSum = New UDIJobSum
    Private moUDIDefOpp As UDIDefOpp = New UDIDefOpp
    Private moUDIPartSn As UDIPartSn = New UDIPartSn
    Private moUDICacGrp As UDICacGrp = New UDICacGrp
    Private moUDICacDat As UDICacDat = New UDICacDat
    Private moUDIPrcsDat As UDIPrcsDat = New UDIPrcsDat
    Private moUDICtrlLim As UDICtrlLim = New UDICtrlLim
    Private moUDISpcMail As UDISpcMail = New UDISpcMail
    Private moUDIAccGrp As UDIAccGrp = New UDIAccGrp
    Private moUDIAccLink As UDIAccLink = New UDIAccLink
    Private moUDIAccDat As UDIAccDat = New UDIAccDat
    Private moUDIPartLot As UDIPartLot = New UDIPartLot
    Private moUDILotSum As UDILotSum = New UDILotSum
    Private moUDIJobOp As UDIJobOp = New UDIJobOp
    Private moUDIJobOpPrcs As UDIJobOpPrcs = New UDIJobOpPrcs
    Private moUDIJobOpLot As UDIJobOpLot = New UDIJobOpLot
    Private moUDIJobOpDsc As UDIJobOpDsc = New UDIJobOpDsc
    Private moUDIPartRev As UDIPartRev = New UDIPartRev
    Private moUDILimTyp As UDILimTyp = New UDILimTyp
    Private moUDISpecLim As UDISpecLim = New UDISpecLim
    Private moUDINetInf As UDINetInf = New UDINetInf
    Private moUDIWkstInf As UDIWkstInf = New UDIWkstInf
    Private moUDINccLim As UDINccLim = New UDINccLim
    Private moUDIPrcsStateDef As UDIPrcsStateDef = New UDIPrcsStateDef
    Private moUDIPrcsStateLog As UDIPrcsStateLog = New UDIPrcsStateLog
    Private moUDIDetLim As UDIDetLim = New UDIDetLim
#End Region

    ''' <summary>
    ''' These mask and bit pairs start at zero. No code here assigns them.
    ''' Each limit owns one bit: URL 1, USL 2, UGB 4, TAR 8, LGB 16, LSL 32, LRL 64, UWP 256, LWP
    ''' 512, USG 4096, LSG 8192, UDS 65536, LDS 131072. A set mask bit means the file gave that
    ''' limit's alarm value. The alarm bits themselves are held in mintAFlagBits.
    ''' </summary>
    Private mintAFlagMask As Integer
    Private mintAFlagBits As Integer
    ''' <summary>
    ''' The mask marks which limits had their enable state given, and mintEFlagBits holds those
    ''' states. Both keep accumulating across calls until something clears them.
    ''' </summary>
    Private mintEFlagMask As Integer
    Private mintEFlagBits As Integer
    ''' <summary>
    ''' Field updating is on by default and stays on until a caller turns it off through
    ''' UpdateFields.
    ''' </summary>
    Private mblnUpdateFields As Boolean = True
    ''' <summary>
    ''' This name is used until a caller sets UserName.
    ''' </summary>
    Private mstrUserName As String = "IDEF"
    Private moDatabase As quameTo.Database
    ''' <summary>
    ''' The error, retry and enabled flags are exposed read-only except for Enabled, which callers
    ''' may change.
    ''' </summary>
    Private mblnError As Boolean
    Private mblnRetryDocument As Boolean
    Private mblnEnabled As Boolean

    Private moSyncLock As Object
    Private mstrErrorReason As String = ""
    ''' <summary>
    ''' The status starts at scNone and stays there until document processing sets it.
    ''' </summary>
    Private meStatusCode As StatusCodes = StatusCodes.scNone
    Private disposedValue As Boolean

#Region "Constructors"
    ''' <summary>
    ''' This constructor leaves moEventLogger as Nothing, so the instance has no event logger.
    ''' </summary>
    Public Sub New()
        mblnVersionCalculated = False
        ' The result of PFVersion45 is cached here once per instance, at construction, and is not
        ' recomputed afterwards.
        mblnPF45OrHigher = PFVersion45()
        mblnEnabled = True
        moSyncLock = New Object
    End Sub
    Public Sub New(ByVal EventLogger As BelviMex.Diagnostics.EventLogger)
        moEventLogger = EventLogger
        mblnVersionCalculated = False
        mblnPF45OrHigher = PFVersion45()
        mblnEnabled = True
        ' Mark the process as enabled or disabled
        moSyncLock = New Object
    End Sub
#End Region

#Region "UDI Interface Properties"

    Public Property UpdateFields() As Boolean
        Get
            Return mblnUpdateFields
        End Get
        Set(ByVal value As Boolean)
            mblnUpdateFields = value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return mstrUserName
        End Get
        Set(ByVal value As String)
            mstrUserName = value
        End Set
    End Property

    Public ReadOnly Property RetryDocument() As Boolean
        Get
            Return mblnRetryDocument
        End Get
    End Property

    Public ReadOnly Property StatusCode() As StatusCodes
        Get
            Return meStatusCode
        End Get
    End Property

    Public Property Database() As quameTo.Database
        Get
            Return moDatabase
        End Get
        Set(ByVal value As quameTo.Database)
            moDatabase = value
        End Set
    End Property

    Public ReadOnly Property ErrorReason As String
        Get
            Return mstrErrorReason
        End Get
    End Property

    Public ReadOnly Property [Error]() As Boolean
        Get
            Return mblnError
        End Get
    End Property

    Public Property Enabled As Boolean
        Get
            Return mblnEnabled
        End Get
        Set(value As Boolean)
            ' Returning early when the value is unchanged skips taking the lock, so setting the
            ' current value again costs nothing.
            If mblnEnabled = value Then Return

            ' Both constructors create the lock object, so this only matters if the field has been
            ' cleared. Without it, SyncLock on Nothing would throw.
            If moSyncLock Is Nothing Then moSyncLock = New Object
            ' Writes to the flag are serialized on moSyncLock. The getter reads the field directly
            ' without taking the lock.
            SyncLock moSyncLock
                mblnEnabled = value
            End SyncLock
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Formats the specified <see cref="XmlNode"/> into a properly indented xml string. If an error
    ''' occurs, then the method will return the original data.
    ''' </summary>
    Public Function FormatXml(ByVal Node As XmlNode) As String
        Dim Result As String
        Try
            ' XDocument.ToString() re-serializes the tree with indentation and leaves out any XML
            ' declaration. Re-parsing also normalizes whitespace and attribute quoting, so the
            ' output text can differ from OuterXml beyond indentation.
            Result = XDocument.Parse(Node.OuterXml).ToString()
        Catch ex As Exception
            ' In case fail for whatever reason, return the original data without an indent
            Result = Node.OuterXml
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Formats the specified string data into a properly indented xml string. If an error
    ''' occurs, then the method will return the original data.
    ''' </summary>
    Public Function FormatXml(ByVal xmlData As String) As String
        Dim Result As String
        Try
            ' Empty or malformed text makes Parse throw, so the caller gets the input back
            ' unchanged rather than an exception.
            Result = XDocument.Parse(xmlData).ToString()
        Catch ex As Exception
            ' In case fail for whatever reason, return the original data without an indent
            Result = xmlData
        End Try
        Return Result
    End Function

End Class
