' Records one problem report built from an exception, together with details of the error, the
' machine and user, and the product, and turns it to and from an XML string. The constructors fill
' status, type, priority and the three detail objects from the exception and the current
' credentials. The XML getter writes a fixed element layout, and its setter reads the same paths
' back into the fields and the detail objects. Save writes a given string to a new numbered file
' in the BelviMex special directory, and Delete removes a file. File names carry seconds since
' 1970, raised by one until no file of that name exists.
Imports System.Xml
Imports BelviMex.Utility.FileUtilities
Imports BelviMex.Security

Namespace Diagnostics
    Public Class Issue

        Private Const ERR_NOFILENAME As String = "File Name and path not specified."
        ''' <summary>
        ''' Error numbers are offsets from vbObjectError, the base Visual Basic sets aside for
        ''' application-defined errors.
        ''' </summary>
        Private Const ERRFILE_NoFileName As Integer = vbObjectError + 1003
        Private Const ERR_DELETEFAILED As String = "Error deleting file."
        Private Const ERRFILE_DeleteFailed As Integer = vbObjectError + 1002

#Region " Properties "
        'Structure Properties
        Private mintIssueID As Integer
        ''' <summary>
        ''' Neither constructor sets any of the three times, so each stays at Date.MinValue until a
        ''' caller or the XML setter assigns it.
        ''' </summary>
        Private mdtEditTime As Date
        Private mdtCreateTime As Date
        Private mdtCompletedTime As Date
        Private mstrComment As String
        ''' <summary>
        ''' Each enum field is written to XML as its number and read back by casting the parsed
        ''' Integer, so a number with no named member is kept as it is.
        ''' </summary>
        Private meStatus As IssueStatusConstants
        Private meType As IssueTypeConstants
        Private mePriority As IssuePriorityConstants
        Private mintUserID As Integer
        Private mstrEmail As String

        ''' <summary>
        ''' Saved XML holds these numbers, not the names, so renumbering a member changes what
        ''' existing files mean.
        ''' </summary>
        Enum IssueStatusConstants
            isc_Unconfirmed = 0
            isc_Open = 1
            isc_Fixed = 2
            isc_FixedVerified = 3
            isc_Closed = 4
            isc_Duplicate = 5
            isc_OnHold = 6
            isc_InProcess = 7
            isc_Released = 8
        End Enum

        Enum IssueTypeConstants
            itc_Unknown = 0
            itc_CommentSuggestion = 1
            itc_FeatureRequest = 2
            itc_Usability = 3
            itc_RuntimeError = 4
            itc_BHE = 5
            itc_CodingDefect = 6
            itc_RequirementsDefect = 7
            itc_DesignDefect = 8
            itc_ThirdPartyDefect = 9
        End Enum

        Enum IssuePriorityConstants
            ipc_Unknown = 0
            ipc_Insignificant = 1
            ipc_Tolerable = 2
            ipc_Serious = 3
            ipc_Catastrophic = 4
        End Enum

#End Region

        ''' <summary>
        ''' No shown member replaces these three objects, and the read-only properties hand out
        ''' these same instances.
        ''' </summary>
        Private moErrorInfo As New ErrorInfo
        Private moSystemInfo As New SystemInfo
        Private moProductInfo As New ProductInfo
        Private moExceptionObject As Exception

#Region " Read Only Properties "
        'Read only object reference properties
        Public ReadOnly Property ErrorInfoPresent() As Boolean
            Get
                If moErrorInfo Is Nothing Then Return False
                ' Present means Code parses as a whole number. A Code of "-1", as the constructor
                ' writes, counts; blank text or text such as "E12" does not.
                If moErrorInfo.Code.Trim.Length = 0 Then Return False
                Dim lngCode As Long = -1

                If Not Long.TryParse(moErrorInfo.Code, lngCode) Then
                    Return False
                Else
                    Return True
                End If

            End Get
        End Property

        Public ReadOnly Property SystemInfoPresent() As Boolean
            Get
                If moSystemInfo Is Nothing Then Return False
                ' Any one non-blank name is enough, and Trim makes a name of only spaces count as
                ' missing.
                If moSystemInfo.Username.Trim.Length > 0 Then Return True
                If moSystemInfo.StationName.Trim.Length > 0 Then Return True
                If moSystemInfo.DomainName.Trim.Length > 0 Then Return True

                Return False
            End Get
        End Property

        Public ReadOnly Property ProductInfoPresent() As Boolean
            Get
                If moProductInfo Is Nothing Then Return False
                If moProductInfo.Name.Trim.Length > 0 Then Return True
                ' The constructor sets Version to "", so for a new issue the result rests on Name.
                If moProductInfo.Version.Trim.Length > 0 Then Return True

                Return False
            End Get
        End Property

#End Region

#Region " Read Write Object Reference Properties "

        ''' <summary>
        ''' Returns the held object itself, so setting its members changes this issue and what the
        ''' XML getter writes.
        ''' </summary>
        Public ReadOnly Property ErrorInfo() As ErrorInfo
            Get
                Return moErrorInfo
            End Get
        End Property

        Public ReadOnly Property SystemInfo() As SystemInfo
            Get
                Return moSystemInfo
            End Get
        End Property

        Public ReadOnly Property ProductInfo() As ProductInfo
            Get
                Return moProductInfo
            End Get
        End Property

#End Region

#Region " Read-Write Native properties "

        Public Property IssueID() As Integer
            Get
                Return mintIssueID
            End Get
            Set(ByVal Value As Integer)
                mintIssueID = Value
            End Set
        End Property

        Public Property CreateTime() As Date
            Get
                Return mdtCreateTime
            End Get
            Set(ByVal Value As Date)
                mdtCreateTime = Value
            End Set
        End Property

        Public Property EditTime() As Date
            Get
                Return mdtEditTime
            End Get
            Set(ByVal Value As Date)
                mdtEditTime = Value
            End Set
        End Property

        Public Property CompletedTime() As Date
            Get
                Return mdtCompletedTime
            End Get
            Set(ByVal Value As Date)
                mdtCompletedTime = Value
            End Set
        End Property

        Public Property Comment() As String
            Get
                Return mstrComment
            End Get
            Set(ByVal Value As String)
                mstrComment = Value
            End Set
        End Property

        Public Property EmailAddress() As String
            Get
                Return mstrEmail
            End Get
            Set(ByVal Value As String)
                mstrEmail = Value
            End Set
        End Property

        Public Property Status() As IssueStatusConstants
            Get
                Return meStatus
            End Get
            Set(ByVal Value As IssueStatusConstants)
                meStatus = Value
            End Set
        End Property

        Public Property Priority() As IssuePriorityConstants
            Get
                Return mePriority
            End Get
            Set(ByVal Value As IssuePriorityConstants)
                mePriority = Value
            End Set
        End Property

        Public Property User() As Integer
            Get
                Return mintUserID
            End Get
            Set(ByVal Value As Integer)
                mintUserID = Value
            End Set
        End Property

        Public Property IssueType() As IssueTypeConstants
            Get
                Return meType
            End Get
            Set(ByVal Value As IssueTypeConstants)
                meType = Value
            End Set
        End Property

        Public Property XML() As String
            Get
                'Generate an xml document with structure to mimic serialization.
                Dim objXMLDocument As New XmlDocument
                Dim objRootXMLNode As XmlNode
                Dim objBodyNode As XmlNode
                Dim objErrorNode As XmlNode
                Dim objProductNode As XmlNode
                Dim objSystemNode As XmlNode

                ' The root element is never attached to objXMLDocument, and only its OuterXml is
                ' returned, so the string carries no XML declaration.
                objRootXMLNode = objXMLDocument.CreateElement("ISSUE_DAT")

                ' Issue Info
                objBodyNode = objRootXMLNode.AppendChild(objXMLDocument.CreateElement("F_ISSUE"))
                objBodyNode.InnerText = mintIssueID.ToString
                objBodyNode = objRootXMLNode.AppendChild(objXMLDocument.CreateElement("F_EDTM")) 'String representation.
                ' Date and time of day in the sortable form ("2024-05-01T13:45:10"), which reads
                ' the same on any culture. The setter also reads the older short-date text.
                objBodyNode.InnerText = mdtEditTime.ToString("s", System.Globalization.CultureInfo.InvariantCulture)
                objBodyNode = objRootXMLNode.AppendChild(objXMLDocument.CreateElement("F_CRTM")) 'String representation.
                ' The "s" form keeps whole seconds only, so a time read back through the setter
                ' has lost any fraction of a second.
                objBodyNode.InnerText = mdtCreateTime.ToString("s", System.Globalization.CultureInfo.InvariantCulture)
                objBodyNode = objRootXMLNode.AppendChild(objXMLDocument.CreateElement("F_COTM")) 'String representation.
                objBodyNode.InnerText = mdtCompletedTime.ToString("s", System.Globalization.CultureInfo.InvariantCulture)
                objBodyNode = objRootXMLNode.AppendChild(objXMLDocument.CreateElement("F_EMAIL"))
                objBodyNode.InnerText = mstrEmail
                objBodyNode = objRootXMLNode.AppendChild(objXMLDocument.CreateElement("F_COMMENT"))
                ' InnerText escapes characters such as < and &, so free text in the comment or
                ' email is stored as text, not markup.
                objBodyNode.InnerText = mstrComment
                objBodyNode = objRootXMLNode.AppendChild(objXMLDocument.CreateElement("F_STATUS"))
                ' Format "D" writes the enum's number, for example isc_Open as "1", which
                ' GetNodeValueLong parses on the way back in.
                objBodyNode.InnerText = meStatus.ToString("D")
                objBodyNode = objRootXMLNode.AppendChild(objXMLDocument.CreateElement("F_TYPE"))
                objBodyNode.InnerText = meType.ToString("D")
                objBodyNode = objRootXMLNode.AppendChild(objXMLDocument.CreateElement("F_PRIORITY"))
                objBodyNode.InnerText = mePriority.ToString("D")
                objBodyNode = objRootXMLNode.AppendChild(objXMLDocument.CreateElement("F_USER"))
                objBodyNode.InnerText = mintUserID.ToString

                'Error info
                objErrorNode = objXMLDocument.CreateElement("ERROR_DAT")
                objRootXMLNode.AppendChild(objErrorNode)
                objBodyNode = objErrorNode.AppendChild(objXMLDocument.CreateElement("F_ERROR"))
                objBodyNode.InnerText = CStr(moErrorInfo.ErrorID)
                objBodyNode = objErrorNode.AppendChild(objXMLDocument.CreateElement("F_NAME"))
                objBodyNode.InnerText = moErrorInfo.Name
                objBodyNode = objErrorNode.AppendChild(objXMLDocument.CreateElement("F_DETAILS"))
                objBodyNode.InnerText = moErrorInfo.Details
                objBodyNode = objErrorNode.AppendChild(objXMLDocument.CreateElement("F_MODULENAME"))
                objBodyNode.InnerText = moErrorInfo.ModuleName
                objBodyNode = objErrorNode.AppendChild(objXMLDocument.CreateElement("F_PROCEDURENAME"))
                objBodyNode.InnerText = moErrorInfo.ProcedureName
                objBodyNode = objErrorNode.AppendChild(objXMLDocument.CreateElement("F_CODE"))
                objBodyNode.InnerText = moErrorInfo.Code
                objBodyNode = objErrorNode.AppendChild(objXMLDocument.CreateElement("F_DESC"))
                objBodyNode.InnerText = moErrorInfo.Description
                objBodyNode = objErrorNode.AppendChild(objXMLDocument.CreateElement("F_CLIENT"))
                ' F_CLIENT is written here, but the setter reads no F_CLIENT, so loading XML
                ' leaves ErrorInfo.Client as it was.
                objBodyNode.InnerText = CStr(moErrorInfo.Client)

                'System Info
                objSystemNode = objXMLDocument.CreateElement("SYSTEM_DAT")
                objRootXMLNode.AppendChild(objSystemNode)
                objBodyNode = objSystemNode.AppendChild(objXMLDocument.CreateElement("F_SYSTEM"))
                objBodyNode.InnerText = CStr(moSystemInfo.SystemID)
                objBodyNode = objSystemNode.AppendChild(objXMLDocument.CreateElement("F_STATIONNAME"))
                objBodyNode.InnerText = moSystemInfo.StationName
                objBodyNode = objSystemNode.AppendChild(objXMLDocument.CreateElement("F_USERNAME"))
                objBodyNode.InnerText = moSystemInfo.Username
                objBodyNode = objSystemNode.AppendChild(objXMLDocument.CreateElement("F_DOMAINNAME"))
                objBodyNode.InnerText = moSystemInfo.DomainName

                'Product Info
                objProductNode = objXMLDocument.CreateElement("PRODUCT_INF")
                objRootXMLNode.AppendChild(objProductNode)
                objBodyNode = objProductNode.AppendChild(objXMLDocument.CreateElement("F_PRODUCT"))
                objBodyNode.InnerText = CStr(moProductInfo.ProductID)
                ' F_NAME also appears under ERROR_DAT; only the parent element tells the two
                ' apart, so readers need the full path, as the setter uses.
                objBodyNode = objProductNode.AppendChild(objXMLDocument.CreateElement("F_NAME"))
                objBodyNode.InnerText = moProductInfo.Name
                objBodyNode = objProductNode.AppendChild(objXMLDocument.CreateElement("F_VERSION"))
                objBodyNode.InnerText = moProductInfo.Version

                Return objRootXMLNode.OuterXml

            End Get
            Set(ByVal Value As String)
                'Generate an xml document with structure to mimic serialization.
                Dim objXML As New XmlDocument
                ' With no resolver, LoadXml fetches no external DTD or entity that the text refers
                ' to.
                objXML.XmlResolver = Nothing

                ' Paths begin with .//, so ISSUE_DAT is found at any depth and the first match
                ' wins. A missing element gives 0, "" or 1/1/1970 instead of an error.
                Try

                    ' If LoadXml fails, every field keeps its previous value. If a later step
                    ' throws, fields assigned before it keep their new values, and the Catch
                    ' passes the failure on to the caller.
                    objXML.LoadXml(Value)

                    'Get "Property Values".
                    mintIssueID = GetNodeValueLong(objXML, ".//ISSUE_DAT/F_ISSUE")
                    mdtEditTime = GetNodeValueDate(objXML, ".//ISSUE_DAT/F_EDTM")
                    mdtCreateTime = GetNodeValueDate(objXML, ".//ISSUE_DAT/F_CRTM")
                    mdtCompletedTime = GetNodeValueDate(objXML, ".//ISSUE_DAT/F_COTM")
                    mstrEmail = GetNodeValueString(objXML, ".//ISSUE_DAT/F_EMAIL")
                    mstrComment = GetNodeValueString(objXML, ".//ISSUE_DAT/F_COMMENT")
                    ' CType does no range check: F_STATUS text "42" gives a status with no named
                    ' member, while text such as "Open" fails to parse and gives 0,
                    ' isc_Unconfirmed.
                    meStatus = CType(GetNodeValueLong(objXML, ".//ISSUE_DAT/F_STATUS"), IssueStatusConstants)
                    meType = CType(GetNodeValueLong(objXML, ".//ISSUE_DAT/F_TYPE"), IssueTypeConstants)
                    mePriority = CType(GetNodeValueLong(objXML, ".//ISSUE_DAT/F_PRIORITY"), IssuePriorityConstants)
                    mintUserID = GetNodeValueLong(objXML, ".//ISSUE_DAT/F_USER")

                    'Error Info.
                    moErrorInfo.ErrorID = GetNodeValueLong(objXML, ".//ISSUE_DAT/ERROR_DAT/F_ERROR")
                    moErrorInfo.Name = GetNodeValueString(objXML, ".//ISSUE_DAT/ERROR_DAT/F_NAME")
                    moErrorInfo.Details = GetNodeValueString(objXML, ".//ISSUE_DAT/ERROR_DAT/F_DETAILS")
                    moErrorInfo.ModuleName = GetNodeValueString(objXML, ".//ISSUE_DAT/ERROR_DAT/F_MODULENAME")
                    moErrorInfo.ProcedureName = GetNodeValueString(objXML, ".//ISSUE_DAT/ERROR_DAT/F_PROCEDURENAME")
                    moErrorInfo.Code = GetNodeValueString(objXML, ".//ISSUE_DAT/ERROR_DAT/F_CODE")
                    moErrorInfo.Description = GetNodeValueString(objXML, ".//ISSUE_DAT/ERROR_DAT/F_DESC")

                    'System Info
                    moSystemInfo.SystemID = GetNodeValueLong(objXML, ".//ISSUE_DAT/SYSTEM_DAT/F_SYSTEM")
                    moSystemInfo.StationName = GetNodeValueString(objXML, ".//ISSUE_DAT/SYSTEM_DAT/F_STATIONNAME")
                    moSystemInfo.Username = GetNodeValueString(objXML, ".//ISSUE_DAT/SYSTEM_DAT/F_USERNAME")
                    moSystemInfo.DomainName = GetNodeValueString(objXML, ".//ISSUE_DAT/SYSTEM_DAT/F_DOMAINNAME")

                    'Product Info
                    moProductInfo.ProductID = GetNodeValueLong(objXML, ".//ISSUE_DAT/PRODUCT_INF/F_PRODUCT")
                    moProductInfo.Name = GetNodeValueString(objXML, ".//ISSUE_DAT/PRODUCT_INF/F_NAME")
                    moProductInfo.Version = GetNodeValueString(objXML, ".//ISSUE_DAT/PRODUCT_INF/F_VERSION")

                Catch ex As Exception
                    ' Throw with no argument passes on the same exception with its stack trace
                    ' unchanged.
                    Throw
                End Try

            End Set
        End Property

#End Region

        ''' <summary>
        ''' ExceptionObject must not be Nothing, since its Message is read with no check. The Code
        ''' of "-1" makes ErrorInfoPresent true from the start.
        ''' </summary>
        Public Sub New(ByVal ExceptionObject As Exception)
            moExceptionObject = ExceptionObject

            Me.meStatus = IssueStatusConstants.isc_Unconfirmed
            Me.meType = IssueTypeConstants.itc_RuntimeError
            Me.mePriority = IssuePriorityConstants.ipc_Unknown

            'Error info
            moErrorInfo.Code = CStr(-1)
            moErrorInfo.Description = ExceptionObject.Message()
            moErrorInfo.ErrorID = -1

            If ExceptionObject.StackTrace IsNot Nothing Then
                ' CR LF pairs become "|" so the trace is kept as one line of text; a lone LF is
                ' left as it is.
                moErrorInfo.Details = ExceptionObject.StackTrace.Replace(vbCrLf, "|")
            End If
            ' TargetSite is Nothing for an exception that was created but never thrown, and then
            ' the module, name and procedure stay unset.
            If ExceptionObject.TargetSite IsNot Nothing Then
                moErrorInfo.ModuleName = ExceptionObject.TargetSite.DeclaringType.FullName
                ' Name becomes "ERROR:" plus the module's file name, for example "ERROR:App.exe".
                moErrorInfo.Name = "ERROR:" & ExceptionObject.TargetSite.Module.Name
                moErrorInfo.ProcedureName = ExceptionObject.TargetSite.Name
            End If

            ' The domain, machine and user names come from Credentials when the issue is built,
            ' not when the XML is produced.
            moSystemInfo.DomainName = Credentials.CurrentDomainName()
            moSystemInfo.StationName = Credentials.CurrentMachineName()
            moSystemInfo.SystemID = 0
            moSystemInfo.Username = Credentials.CurrentUserName()

            ' The second constructor overwrites this default product ID.
            moProductInfo.ProductID = 1
            moProductInfo.Version = ""

        End Sub

        ''' <summary>
        ''' Runs the first constructor in full, then replaces only the product ID.
        ''' </summary>
        Public Sub New(ByVal ExceptionObject As Exception, ByVal ProductID As ProductInfo.ProductIDConstants)
            Me.New(ExceptionObject)
            moProductInfo.ProductID = ProductID
        End Sub

        ''' <summary>
        ''' Data is written exactly as passed, whatever the XML property holds. Filename is set only
        ''' when the write succeeds and is left as it was when False is returned.
        ''' </summary>
        Public Function Save(ByVal Data As String, ByRef Filename As String) As Boolean
            Dim sw As IO.StreamWriter
            Dim strFilename As String = ""

            If GetErrorLogFile(strFilename) = False Then Return False

            sw = Nothing
            Try
                ' Passing False overwrites instead of appending, though GetErrorLogFile has
                ' already picked a name with no existing file.
                sw = My.Computer.FileSystem.OpenTextFileWriter(strFilename, False)
                sw.Write(Data)
                Filename = strFilename
                Return True
            Catch ex As Exception
                Return False
            Finally
                ' Close flushes the text to disk before the True result leaves. If opening failed,
                ' sw is still Nothing and Close throws, which the empty Catch absorbs so that
                ' False still stands.
                Try
                    sw.Close()
                Catch ex As Exception
                End Try
            End Try
        End Function

        ''' <summary>
        ''' Only picks a name and creates no file: "iwn_BugTrackerIssue_" plus seconds since 1970
        ''' with a .dat extension. For example, if the name ending in 1000 exists, the name ending
        ''' in 1001 is tried next. The prefix and extension differ from those Save uses, so the two
        ''' kinds of name never coincide.
        ''' </summary>
        Public Function GetFileNameNew(ByRef Filename As String) As Boolean
            Dim lngNow As Long = DateToLong(Now)
            Dim strDirectory As String = ""

            If GetSpecialDirectory(SpecialDirectoryConstant.sdc_BelviMex, strDirectory) = True Then
                Dim strFile As String = "iwn_BugTrackerIssue_" & lngNow & ".dat"
                Do While IO.File.Exists(System.IO.Path.Combine(strDirectory, strFile))
                    lngNow += 1
                    strFile = "iwn_BugTrackerIssue_" & lngNow & ".dat"
                Loop
                strDirectory = System.IO.Path.Combine(strDirectory, strFile)
                Filename = strDirectory
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' A blank name or a missing file gives False. Errors from SetAttributes or Delete, such as
        ''' a lack of access, reach the caller instead of becoming False.
        ''' </summary>
        Public Function Delete(ByVal FileName As String) As Boolean

            If FileName.Trim.Length = 0 Then Return False
            If IO.File.Exists(FileName) = False Then Return False

            ' Setting the attributes to Normal clears the read-only flag, which would otherwise
            ' stop File.Delete.
            IO.File.SetAttributes(FileName, IO.FileAttributes.Normal)
            IO.File.Delete(FileName)

            ' True is returned only when the file is really gone after the delete.
            If IO.File.Exists(FileName) Then
                Return False
            Else
                Return True
            End If

        End Function

        Private Function GetErrorLogFile(ByRef LogFilePath As String) As Boolean
            ' Seconds since 1970. If a file with that number already exists, the next free number
            ' is used, so a later save does not overwrite an earlier report.
            Dim lngNow As Long = DateToLong(Now)
            Dim strFile As String = ""

            ' GetLogFile fails only when the special directory is not found, and then LogFilePath
            ' stays unchanged. Example: if the files ending in 1000 and 1001 exist, the loop stops
            ' at 1002.
            If GetLogFile(lngNow, strFile) Then
                Do While IO.File.Exists(strFile)
                    lngNow += 1
                    If Not GetLogFile(lngNow, strFile) Then Return False
                Loop
                LogFilePath = strFile
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Counts whole seconds from the start of 1970 by the local clock, since the callers pass
        ''' Now, which is local time. A value one minute in gives 60, and any earlier value gives 0.
        ''' </summary>
        Private Function DateToLong(ByVal Value As Date) As Long
            Dim dtmMinDate As New Date(1970, 1, 1)
            'Check if value is less then min date
            If Value >= dtmMinDate Then
                Return DateDiff(DateInterval.Second, dtmMinDate, Value)
            End If
            Return 0
        End Function

        ''' <summary>
        ''' ID 1002 gives iw_BugTrackerIssue_1002.xml inside the BelviMex special directory. Only
        ''' the path is built; neither the file nor the directory is checked here.
        ''' </summary>
        Private Function GetLogFile(ByVal ID As Integer, ByRef LogFilePath As String) As Boolean
            Dim strDirectory As String = ""

            If GetSpecialDirectory(SpecialDirectoryConstant.sdc_BelviMex, strDirectory) = True Then
                Dim strFile As String = "iw_BugTrackerIssue_" & ID & ".xml"
                strDirectory = System.IO.Path.Combine(strDirectory, strFile)
                LogFilePath = strDirectory
                Return True
            End If

            Return False
        End Function

#Region " Private XML Utilities "

        Private Function GetNodeValueDate(ByVal ParentNode As XmlNode, ByVal XPath As String) As Date
            Dim objXMLNode As XmlNode = ParentNode.SelectSingleNode(XPath)
            ' In the fallback text the day and month are both 1, so their order in the current
            ' culture does not change the result.
            If objXMLNode Is Nothing Then Return CDate("1/1/1970")
            ' The initial Now is never used. TryParse overwrites dtmValue whether or not it
            ' succeeds. The sortable form the getter writes is read first; text written before
            ' (a short date of the writer's culture) is read with this machine's culture.
            Dim dtmValue As Date = Now
            If Date.TryParseExact(objXMLNode.InnerText, "s", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, dtmValue) Then
                Return dtmValue
            End If
            If Date.TryParse(objXMLNode.InnerText, dtmValue) Then
                Return dtmValue
            End If
            ' Text that matches neither form gets the same 1970 fallback as a missing element.
            Return CDate("1/1/1970")
        End Function

        Private Function GetNodeValueString(ByVal ParentNode As XmlNode, ByVal XPath As String) As String
            Dim objXMLNode As XmlNode = ParentNode.SelectSingleNode(XPath)
            If objXMLNode Is Nothing Then Return ""
            ' InnerText joins the text of any child elements as well, and an empty element gives
            ' "".
            Return objXMLNode.InnerText
        End Function

        ''' <summary>
        ''' Returns Integer despite the name. TryParse accepts surrounding spaces and a sign, so " 7
        ''' " gives 7, while "7.5", "abc" or a number beyond Integer range give 0, the same as a
        ''' missing node.
        ''' </summary>
        Private Function GetNodeValueLong(ByVal ParentNode As XmlNode, ByVal XPath As String) As Integer
            Dim objXMLNode As XmlNode = ParentNode.SelectSingleNode(XPath)
            If objXMLNode Is Nothing Then Return 0
            Dim intValue As Integer = 0
            If Integer.TryParse(objXMLNode.InnerText, intValue) Then
                Return intValue
            End If
            Return 0
        End Function
#End Region

    End Class
End Namespace
