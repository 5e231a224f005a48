Imports BelviMex.Globalization
Imports System.Xml
Imports BelviMex.Utility
Imports System.IO
Imports BelviMex.Diagnostics

Namespace Diagnostics
Public Class ProductInfo
    Private mintProductID As Integer = 0
    Private mstrName As String = ""
    Private mstrVersion As String = ""

#Region "Construction"
    Friend Sub New()

    End Sub

    Friend Sub New(ByVal ID As Integer, ByVal Name As String, ByVal Version As String)
        mintProductID = ID
        mstrName = Name
        mstrVersion = Version
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' The version of the product
    ''' </summary>
    Public Property Version() As String
        Get
            Return mstrVersion
        End Get
        Set(ByVal Value As String)
            mstrVersion = Value
        End Set
    End Property

    ''' <summary>
    ''' The name of the product
    ''' </summary>
    Public Property Name() As String
        Get
            Return mstrName
        End Get
        Set(ByVal Value As String)
            mstrName = Value
        End Set
    End Property

    ''' <summary>
    ''' An ID which represents the product
    ''' </summary>
    Public Property ProductID() As Integer
        Get
            Return mintProductID
        End Get
        Set(ByVal Value As Integer)
            mintProductID = Value
            SetProductNameFromID(mintProductID)
        End Set
    End Property

    ''' <summary>
    ''' Valid ProductIDs
    ''' </summary>
    Public Enum ProductIDConstants
        pidc_Unknown = 0
        pidc_eSPC = 1
        pidc_Proficient = 2
    End Enum

    ''' <summary>
    ''' Set the ProductName based off the given ProductID
    ''' </summary>
    ''' <param name="ProductID">ProductID used to set the ProductName</param>
    Private Sub SetProductNameFromID(ByVal ProductID As ProductIDConstants)
        Select Case mintProductID
            Case ProductIDConstants.pidc_eSPC
                mstrName = "eSPC"
            Case ProductIDConstants.pidc_Proficient
                mstrName = "Proficient"
            Case Else
                mstrName = "Generic"
        End Select
    End Sub
#End Region
End Class

Public Class SystemInfo
    Private mintSystemID As Integer = 0
    Private mstrStationName As String = ""
    Private mstrUsername As String = ""
    Private mstrDomainName As String = ""

#Region "Construction"
    Friend Sub New()

    End Sub

    Friend Sub New(ByVal SystemID As Integer, ByVal StationName As String, ByVal Username As String, ByVal DomainName As String)
        mintSystemID = SystemID
        mstrStationName = StationName
        mstrUsername = Username
        mstrDomainName = DomainName
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' A numerical systemID
    ''' </summary>
    Public Property SystemID() As Integer
        Get
            Return mintSystemID
        End Get
        Set(ByVal Value As Integer)
            mintSystemID = Value
        End Set
    End Property

    ''' <summary>
    ''' The name of the station/machine
    ''' </summary>
    Public Property StationName() As String
        Get
            Return mstrStationName
        End Get
        Set(ByVal Value As String)
            mstrStationName = Value
        End Set
    End Property

    ''' <summary>
    ''' The name of the user 
    ''' </summary>
    Public Property Username() As String
        Get
            Return mstrUsername
        End Get
        Set(ByVal Value As String)
            mstrUsername = Value
        End Set
    End Property

    ''' <summary>
    ''' The network domain
    ''' </summary>
    Public Property DomainName() As String
        Get
            Return mstrDomainName
        End Get
        Set(ByVal Value As String)
            mstrDomainName = Value
        End Set
    End Property
#End Region
End Class

Public Class IssueClient

#Region "Construction"
    Public Sub New(ByVal ExceptionObject As Exception)
        MyBase.New()
        moBTClientForm = New frmBTClient(Me)
        If ExceptionObject Is Nothing Then
            ExceptionObject = New ArgumentException("[ExceptionObject] is null", "ExceptionObject")
        End If
        moExceptionObject = ExceptionObject
    End Sub
#End Region

#Region "Methods"
    Public Function ShowDialog(ByRef IssueSent As Boolean) As System.Windows.Forms.DialogResult
        Dim dr As System.Windows.Forms.DialogResult = moBTClientForm.ShowDialog
        IssueSent = moBTClientForm.IssueSent
        Return dr
    End Function
#End Region

#Region "Properties"
    Public Property ProductID() As Integer
        Get
            Return mintProductID
        End Get
        Set(ByVal Value As Integer)
            mintProductID = Value
        End Set
    End Property
#End Region

    Const ERR_SEND_BUG = -2146697208
#Region "Member Variables"
    Private moBTClientForm As frmBTClient
    Private moExceptionObject As System.Exception = Nothing
    Private mintProductID As Integer
#End Region

    Friend Sub SubmitClick(ByRef IssueSent As Boolean)
        If mboolUseTeamFoundationService Then
            SubmitClickNew(IssueSent)
        Else
            SubmitClickOld(IssueSent)
        End If
    End Sub

#Region "Old Methods"

    Private Sub SubmitClickOld(ByRef IssueSent As Boolean)
        Dim IssueID As Integer

        Try
            DisableButtons()

            'Create the Issue Object for this submission
            Dim Issue As New Issue(moExceptionObject)

            'Get the XML representation of the exception/issue
            Dim IssueXML As XmlDocument = BuildCompleteErrorDetails(Issue)

            'Save a copy of the issue in the BugTracker's UserAppData directory
            Dim BackUpFileName As String = ""
            Try
                Issue.Save(IssueXML.OuterXml, BackUpFileName)
            Catch excp As Exception
            End Try

            'Send the issue to the server
            Dim strURL As String = ""
            GetIssueServerAddress(strURL)

            Dim StatusText As String = ""
            If SubmitIssueToServer(strURL, IssueXML, StatusText, IssueID) Then

                ' The issue was successfully submitted
                ' Delete the backup file
                IO.File.Delete(BackUpFileName)
                SendPreviouslyFailedSubmissionAttempts(strURL)
                'display confirmation form
                Dim ConfirmationForm As New frmConfirmation(IssueID)
                My.Computer.Clipboard.Clear()
                My.Computer.Clipboard.SetText(CStr(IssueID))
                If moBTClientForm IsNot Nothing Then
                    ConfirmationForm.ShowDialog(moBTClientForm)
                Else
                    ConfirmationForm.ShowDialog()
                End If

                IssueSent = True
            Else

                ' Submitting the issue failed.
                Dim strMessageBuffer As String = BuildErrMsgDownloadFailure(strURL, BackUpFileName)

                Dim msgBox As LanguageAwareMessageBox = New LanguageAwareMessageBox
                If (Err.Number = ERR_SEND_BUG) Then
                    msgBox.ShowMessageBox(strMessageBuffer, "Bug Submission Error (HTTP Error: " & ERR_SEND_BUG & ")", LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle.Critical)
                ElseIf (StrComp(StatusText, "OK") <> 0) Then
                    msgBox.ShowMessageBox(strMessageBuffer, "Bug Submission Error (HTTP Status: " & StatusText & ")", LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle.Critical)
                Else
                    msgBox.ShowMessageBox("Unknown Error", "Bug Submission Error", LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle.Critical)
                End If
                EnableButtons()
            End If

        Catch Excep As Exception
        End Try

    End Sub

    Private Sub SendPreviouslyFailedSubmissionAttempts(ByVal URL As String)
        'Status Text is used to determine the reason why reporting an issue failed
        Dim StatusText As String

        'Issue ID could be used to display a confirmation dialog
        Dim IssueID As Integer

        Const ISSUE_PREFIX_START As String = "iw_BugTrackerIssue_"
        Const ISSUE_PREFIX_END As String = "iw_BugTrackerIssue_"

        Dim FolderPath As String = ""
        If Not FileUtilities.GetSpecialDirectory(FileUtilities.SpecialDirectoryConstant.sdc_BelviMex, FolderPath) Then
            Exit Sub
        End If
        If FolderPath.EndsWith("\") Then
            FolderPath = FolderPath.Substring(0, FolderPath.Length - 1)
        End If

        Dim di As New System.IO.DirectoryInfo(FolderPath)
        Dim FilePathMask As String = FolderPath & "\" & ISSUE_PREFIX_END & "*.xml"

        Dim File As IO.FileInfo
        Dim IssueXML As XmlDocument
        For Each File In di.GetFiles("*.xml")
            If File.Name.StartsWith(ISSUE_PREFIX_START) Then
                IssueXML = New XmlDocument
                Try
                    IssueXML.Load(File.FullName)

                    'try to send
                    StatusText = ""
                    IssueID = 0
                    If SubmitIssueToServer(URL, IssueXML, StatusText, IssueID) Then
                        File.Delete()
                    End If
                Catch ex As Exception
                End Try

            End If
        Next

    End Sub

    Private Sub DisableButtons()
        moBTClientForm.cmdSubmit.Enabled = False
        moBTClientForm.cmdDetails.Enabled = False
        moBTClientForm.cmdCancel.Enabled = False
    End Sub

    Private Sub EnableButtons()
        moBTClientForm.cmdSubmit.Enabled = True
        moBTClientForm.cmdDetails.Enabled = True
        moBTClientForm.cmdCancel.Enabled = True
    End Sub

    Private Function BuildCompleteErrorDetails(ByRef IssueObject As Issue) As XmlDocument
        IssueObject.Comment = moBTClientForm.txtComments.Text
        IssueObject.EmailAddress = moBTClientForm.txtEmailAddress.Text

        If mintProductID <> 0 Then
            IssueObject.ProductInfo.ProductID = mintProductID
        End If

        Dim XML As New XmlDocument
        XML.LoadXml(IssueObject.XML)

        Me.AppendFileVersionInfoToIssueXML(XML)
        Return XML
    End Function

    Private Function BuildErrMsgDownloadFailure(ByVal URL As String, ByVal BackUpFilename As String) As String
        Dim strMessage As String
        Dim strMessageBuffer As String

        strMessage = "Bug submission failed! " & vbCrLf & vbCrLf
        strMessage = strMessage + "Unable to connect to: " & URL & vbCrLf
        strMessage = strMessage + "The bug report is saved to: " & BackUpFilename & vbCrLf & vbCrLf
        strMessage = strMessage + "If problem persists, please contact BelviMex Tech Support."

        strMessageBuffer = strMessage

        Return strMessageBuffer
    End Function

    Private Function GetIssueServerAddress(ByRef ServerAddress As String) As Boolean
        Dim FS As IO.StreamReader = Nothing
        Try 'to figure out where the install path is on the local machine
            'Assume "eSPC" as a product name and open the registry to get the 
            'Install path for eSPC.
            Dim InstallPath As String = ""       'the folder eSPC was installed to
            InstallPath = Registry.GetValue(Registry.HiveConstants.LocalMachine, "eSPC", _
                                            "ClientInstallPath", "")

            If InstallPath.Length > 0 Then
                'Compose full client.ini's full path
                InstallPath = Path.Combine(InstallPath, "client.ini")

                'Open client.ini
                FS = My.Computer.FileSystem.OpenTextFileReader(InstallPath, _
                                                               System.Text.Encoding.UTF8)

                'Loop through client.ini's contents line by line looking for the
                'line that tells us the URL to the issue processor... as a neat 
                'little side note, if we were worried about this sort of thing 
                'this code could probably be made quite a bit more efficient but
                'for the size of our stand alone app, it really isn't necessary.
                Do While Not FS.EndOfStream
                    'get the next line and trim off any whitespace on either end
                    Dim line As String = FS.ReadLine.Trim

                    'compose what a URL= line might look like. we don't know what 
                    'portion of the client.ini file will contain the IP address of 
                    'the issue processing server, but we'll guess that it *will* be
                    'prefixed with URL=
                    Dim prefix As String = ""

                    'Here we try to determine different ways of writing that URL
                    'key in the client.ini file
                    If line.StartsWith("URL = ", True, System.Globalization.CultureInfo.CurrentCulture) Then
                        ServerAddress = line.Replace("URL = ", "")
                        Return True
                    ElseIf line.StartsWith("URL= ", True, System.Globalization.CultureInfo.CurrentCulture) Then
                        ServerAddress = line.Replace("URL= ", "")
                        Return True
                    ElseIf line.StartsWith("URL =", True, System.Globalization.CultureInfo.CurrentCulture) Then
                        ServerAddress = line.Replace("URL =", "")
                        Return True
                    End If
                Loop
            Else
                'Never hard-code the server address so there is a registry value to look in for 
                'this address.
                ServerAddress = "http://issueserver.example/Issues/SendIssue.asp"
                Return False
            End If
        Catch ex As Exception
            'Do nothing, we'll set the server address to the default below...
            'We'll never hard-code the address in production code so there 
            'will likely be a registry value to look in for this address.
        Finally
            'If no server address was found above, the default server address
            'is assigned when this function ends.
            If String.IsNullOrEmpty(ServerAddress) Then
                ServerAddress = "http://issueserver.example/Issues/SendIssue.asp"
            End If

            'Close the file stream if it's still open
            Try
                FS.Close()
            Catch ex As Exception
                'Do nothing
            End Try
        End Try

        Return False
    End Function

    Private Function SubmitIssueToServer(ByVal URL As String, ByVal IssuePackage As XmlDocument, ByRef StatusText As String, ByRef IssueID As Integer) As Boolean
        Try 'to figure out what server to send the issue to
            Dim XML As New XmlDocument()
            Try
                XML.LoadXml(IssuePackage.OuterXml)
            Catch ex As Exception
                Throw New ApplicationException("Could not determine issue server address")
            End Try

            Dim Response As XmlDocument = Nothing
            ' Submit issue
            Try
                Response = SendXMLRequest(URL, XML, StatusText)
            Catch Excep As Exception
                Throw Excep
            End Try

            Dim iResponseValue As Integer = 0
            If GetIssueIDFromResponse(Response, iResponseValue) Then

                IssueID = iResponseValue
                Return True
            Else
                Throw New ApplicationException("Server did not return a valid response")
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Private Function GetIssueIDFromResponse(ByVal XML As XmlDocument, ByRef ID As Integer) As Boolean
        'parse the xml.  We expect node response/value to be True along
        'with node response/tracking number to be <numeric>
        Dim xmlNode As XmlNode
        xmlNode = XML.SelectSingleNode(".//Response/Value")
        If xmlNode Is Nothing Then
            Return False
        Else

            Dim ServerResponse = False
            If Boolean.TryParse(xmlNode.InnerText, ServerResponse) Then
                If ServerResponse = True Then
                    ' Ok, let's get Response.TrackingNumber.
                    xmlNode = XML.SelectSingleNode(".//Response/TrackingNumber")
                    If xmlNode Is Nothing Then
                        Return False
                    Else
                        Dim TrackingNo As Integer = 0
                        If Integer.TryParse(xmlNode.InnerText, TrackingNo) Then
                            ID = TrackingNo
                            Return True
                        End If
                    End If
                End If
            End If
        End If

        Return False
    End Function

    Private Function SendXMLRequest(ByVal URL As String, ByVal XML As XmlDocument, ByRef StatusText As String) As XmlDocument
        Dim HttpReq As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(URL), System.Net.HttpWebRequest)
        HttpReq.ContentType = "text/xml"
        HttpReq.Method = "POST"

        Dim strOuterXML As String = XML.OuterXml
        Dim objUTF8 As System.Text.UTF8Encoding = New System.Text.UTF8Encoding
        Dim ByteReq() As Byte = objUTF8.GetBytes(strOuterXML)

        HttpReq.ContentLength = ByteReq.Length

        Dim ReqStream As System.IO.Stream = HttpReq.GetRequestStream
        ReqStream.Write(ByteReq, 0, ByteReq.Length)

        Dim HttpResp As System.Net.HttpWebResponse = CType(HttpReq.GetResponse, System.Net.HttpWebResponse)
        StatusText = HttpResp.StatusDescription

        Dim xmlResponse As XmlDocument = New XmlDocument
        xmlResponse.Load(HttpResp.GetResponseStream)
        HttpResp.Close()
        Return xmlResponse
    End Function

    Private Sub AppendFileVersionInfoToIssueXML(ByVal XML As XmlDocument)
        Dim strVersionData As String = ""
        Dim xmlClientComparerResults As XmlDocument = New XmlDocument
        Dim xmlServerComparerResults As XmlDocument = New XmlDocument
        Dim Compare As Comparator = New Comparator
        If Compare.Compare(Comparator.RVDFSourceConstants.rvdfsc_Client, "") <> Comparator.CompareResultConstants.crc_InvalidRVDFile Then
            Dim strClientXML As String = Compare.XML
            xmlClientComparerResults.LoadXml(strClientXML)
            strVersionData = "<ClientComparisonResults>" & strClientXML & "</ClientComparisonResults>"
        End If
        If Compare.Compare(Comparator.RVDFSourceConstants.rvdfsc_Server, "") <> Comparator.CompareResultConstants.crc_InvalidRVDFile Then
            Dim strServerXML As String = Compare.XML
            xmlServerComparerResults.LoadXml(strServerXML)
            strVersionData &= "<ServerComparisonResults>" & strServerXML & "</ServerComparisonResults>"
        End If
        Dim xmlISSUE_DAT As XmlNode = XML.SelectSingleNode(".//ISSUE_DAT")
        If Not xmlISSUE_DAT Is Nothing Then
            Dim xmlFileVersionReports As XmlNode
            xmlFileVersionReports = XML.CreateElement("FileVersionReports")
            xmlFileVersionReports.InnerXml = strVersionData
            xmlISSUE_DAT.AppendChild(xmlFileVersionReports)
        End If
    End Sub

#End Region

    Private mboolUseTeamFoundationService As Boolean = False

    ''' <summary>
    ''' Gets or Sets whether to use the new web service to save the bug
    ''' </summary>
    ''' <value>Boolean (Optional) Defaults to False</value>
    ''' <returns>Boolean</returns>
    Public Property UseTeamFoundationService() As Boolean
        Get
            Return mboolUseTeamFoundationService
        End Get
        Set(ByVal value As Boolean)
            mboolUseTeamFoundationService = value
        End Set
    End Property

#Region "New Methods"
    Private Sub SubmitClickNew(ByRef IssueSent As Boolean)
        Dim IssueID As Integer

        Try
            DisableButtons()

            'Create the Issue Object for this submission
            Dim Issue As New Issue(Me.moExceptionObject)

            'Get the XML representation of the exception/issue
            Dim IssueXML As XmlDocument = Me.BuildCompleteErrorDetails(Issue)

            'Save a copy of the issue in the BugTracker's UserAppData directory
            Dim BackUpFileName As String = ""

            If Not Issue.GetFileNameNew(BackUpFileName) Then
                Exit Sub
            End If

            Dim spfFile As Runtime.Serialization.Formatters.Soap.SoapFormatter
            Dim strmIssueFile As FileStream = Nothing
            Try
                'serialize the object to a text file (soap xml format)
                'to make examining the file by user easy
                strmIssueFile = New FileStream(BackUpFileName, FileMode.Create)

                Dim ssContext As New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.File)
                spfFile = New System.Runtime.Serialization.Formatters.Soap.SoapFormatter(Nothing, ssContext)
                spfFile.Serialize(strmIssueFile, Me.moExceptionObject)
            Catch excp As Exception
            Finally
                If Not (strmIssueFile Is Nothing) Then
                    strmIssueFile.Close()
                End If
                If Not (strmIssueFile Is Nothing) Then
                    strmIssueFile.Dispose()
                End If
            End Try

            'Send the issue to the server
            Dim strURL As String = String.Empty
            GetIssueServerAddressNew(strURL)

            Dim StatusText As String = String.Empty
            If SubmitIssueToServerNew(strURL, Issue, Me.moExceptionObject, StatusText, IssueID) Then

                ' The issue was successfully submitted
                ' Delete the backup file
                IO.File.Delete(BackUpFileName)
                SendPreviouslyFailedSubmissionAttemptsNew(strURL)
                'display confirmation form
                Dim ConfirmationForm As New frmConfirmation(IssueID)
                My.Computer.Clipboard.Clear()
                My.Computer.Clipboard.SetText(CStr(IssueID))
                If moBTClientForm IsNot Nothing Then
                    ConfirmationForm.ShowDialog(moBTClientForm)
                Else
                    ConfirmationForm.ShowDialog()
                End If

                IssueSent = True
            Else

                ' Submitting the issue failed.
                Dim strMessageBuffer As String = BuildErrMsgDownloadFailure(strURL, BackUpFileName)

                Dim msgBox As LanguageAwareMessageBox = New LanguageAwareMessageBox
                If (Err.Number = ERR_SEND_BUG) Then
                    msgBox.ShowMessageBox(strMessageBuffer, "Bug Submission Error (HTTP Error: " & ERR_SEND_BUG & ")", LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle.Critical)
                ElseIf (StrComp(StatusText, "OK") <> 0) Then
                    msgBox.ShowMessageBox(strMessageBuffer, "Bug Submission Error (HTTP Status: " & StatusText & ")", LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle.Critical)
                Else
                    msgBox.ShowMessageBox("Unknown Error", "Bug Submission Error", LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle.Critical)
                End If
                EnableButtons()
            End If

        Catch Excep As Exception
        End Try

    End Sub

    Private Sub SendPreviouslyFailedSubmissionAttemptsNew(ByVal URL As String)
        'Status Text is used to determine the reason why reporting an issue failed
        Dim StatusText As String

        'Issue ID could be used to display a confirmation dialog
        Dim IssueID As Integer

        Const ISSUE_PREFIX_START As String = "iwn_BugTrackerIssue_"

        Dim FolderPath As String = ""
        If Not FileUtilities.GetSpecialDirectory(FileUtilities.SpecialDirectoryConstant.sdc_BelviMex, FolderPath) Then
            Exit Sub
        End If
        If FolderPath.EndsWith("\") Then
            FolderPath = FolderPath.Substring(0, FolderPath.Length - 1)
        End If

        Dim di As New System.IO.DirectoryInfo(FolderPath)

        Dim File As IO.FileInfo
        For Each File In di.GetFiles("*.dat")
            If File.Name.StartsWith(ISSUE_PREFIX_START) Then
                Dim strmIssueFile As FileStream = Nothing
                Try
                    strmIssueFile = New FileStream(File.FullName, FileMode.Open)

                    Dim spfFile As Runtime.Serialization.Formatters.Soap.SoapFormatter
                    Dim ssContext As New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.File)
                    spfFile = New System.Runtime.Serialization.Formatters.Soap.SoapFormatter(Nothing, ssContext)
                    Dim ExceptionObject As Exception = CType(spfFile.Deserialize(strmIssueFile), System.Exception)
                    If Not (strmIssueFile Is Nothing) Then
                        strmIssueFile.Close()
                    End If
                    If Not (strmIssueFile Is Nothing) Then
                        strmIssueFile.Dispose()
                    End If
                    strmIssueFile = Nothing

                    'Create the Issue Object for this submission
                    Dim pIssue As New Issue(ExceptionObject)

                    'try to send
                    Try
                        StatusText = ""
                        IssueID = 0
                        If Me.SubmitIssueToServerNew(URL, pIssue, ExceptionObject, StatusText, IssueID) Then
                            'The issue was successfully submitted
                            'Delete the serialized version of the issue
                            File.Delete()
                        Else
                            'The issue was not successfully submitted -- do nothing.
                        End If
                    Catch excp As Exception
                    End Try
                Catch excp As Exception
                Finally
                    If Not (strmIssueFile Is Nothing) Then
                        strmIssueFile.Close()
                    End If
                    If Not (strmIssueFile Is Nothing) Then
                        strmIssueFile.Dispose()
                    End If
                End Try
            End If
        Next

    End Sub

    Private Function GetIssueServerAddressNew(ByRef ServerAddress As String) As Boolean
        Dim ConfigFileName As String = String.Empty
        If FileUtilities.GetSpecialDirectory(FileUtilities.SpecialDirectoryConstant.sdc_BelviMex, ConfigFileName) Then
            'This dll should be in the %AppRoot%\bin folder and the config file should be in our Settings folder.
            ConfigFileName = Path.Combine(ConfigFileName, "Settings")
            ConfigFileName = Path.Combine(ConfigFileName, "BelviMex.dll.config")
            Dim ExeConfigurationFileMap As New System.Configuration.ExeConfigurationFileMap
            ExeConfigurationFileMap.ExeConfigFilename = ConfigFileName
            Dim Configuration As System.Configuration.Configuration = Nothing
            Configuration = System.Configuration.ConfigurationManager.OpenMappedExeConfiguration(ExeConfigurationFileMap, System.Configuration.ConfigurationUserLevel.None)
            If Not Configuration Is Nothing Then
                Dim Setting As String = String.Empty
                If Me.GetSetting(Configuration, "ServerAddressOverride", Setting) Then
                    ServerAddress = Setting
                    Return True
                End If
            End If
        End If
        ServerAddress = "http://issueserver.example/IssueTrackerService1/IssueService.asmx"
        Return True
    End Function

    Private Function SubmitIssueToServerNew(ByVal URL As String, ByVal IssueObject As Issue, ByVal ExceptionObject As System.Exception, ByRef StatusText As String, ByRef IssueID As Integer) As Boolean
        ' Posts the issue as its sibling SubmitIssueToServer does. A failure returns False, so the
        ' caller keeps the saved copy for a later attempt and tells the user.
        Try
            If IssueObject Is Nothing Then IssueObject = New Issue(ExceptionObject)
            Dim XML As New XmlDocument()
            XML.LoadXml(IssueObject.XML)
            Me.AppendFileVersionInfoToIssueXML(XML)

            Dim Response As XmlDocument = SendXMLRequest(URL, XML, StatusText)
            Dim iResponseValue As Integer = 0
            If GetIssueIDFromResponse(Response, iResponseValue) Then
                IssueID = iResponseValue
                Return True
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    Private Function GetSetting(ByVal Configuration As System.Configuration.Configuration, ByVal Name As String, ByRef Value As String) As Boolean
        'Read a single setting (by name) from the applicationSettings section
        'of the BelviMex.dll.config file.
        'Arguments:
        '   Configuration    The BelviMex.dll.Config file's contents.
        '   Name            The Name of The user setting we want to retrieve.
        '   Value           The contents of the Setting if the Setting is found.
        'Return value:
        'True - The Setting was found, False, it wasn't (or some error occurred).
        Try
            'Get a section handler for the <applicationSettings><BelviMex.My.MySettings> section of the .config file.
            Dim ApplicationSettingsHandler As String = "applicationSettings/BelviMex.My.MySettings"
            Dim ConfigSection As System.Configuration.ConfigurationSection = Configuration.GetSection(ApplicationSettingsHandler)
            If ConfigSection Is Nothing Then Return False

            'Cast the ConfigurationSection to something useful, in this case a ClientSettingsSection object.
            Dim ClientSettingsSection As System.Configuration.ClientSettingsSection = CType(ConfigSection, System.Configuration.ClientSettingsSection)

            'Loop through the setting tags in the config file looking for the one we're searching for by name.
            'If found then either set the value or return false because nothing was found by the specified name.
            For Each Setting As System.Configuration.SettingElement In ClientSettingsSection.Settings
                'Case insensitive compare
                If String.Compare(Setting.Name, Name, True) = 0 Then
                    If Setting.Value Is Nothing Then Return False
                    Dim SettingValueElement As System.Configuration.SettingValueElement = Setting.Value
                    If SettingValueElement Is Nothing Then Return False
                    Dim Node As XmlNode = SettingValueElement.ValueXml
                    If Node Is Nothing Then Return False
                    Dim SettingValue As String = Node.InnerText
                    Value = SettingValue
                    Return True
                End If
            Next Setting
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region
End Class

Public Class VersionInfo

#Region "Construction"
    Public Sub New(ByVal ProductName As String)
        MyBase.New()
        If String.IsNullOrEmpty(ProductName) Then
            Throw New ArgumentNullException("ProductName")
        End If
        'open BelviMex's key in registry
        Dim HK As Microsoft.Win32.RegistryKey = Nothing
        Dim HKProduct As Microsoft.Win32.RegistryKey = Nothing
        Try

            Dim RegPath As String = "SOFTWARE\BelviMex International"

            HK = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegPath)
            HKProduct = HK.OpenSubKey(ProductName)

            Dim stBuildDate As String = CType(HKProduct.GetValue("Build_Date"), String)
            Dim stBuildVerString As String = CType(HKProduct.GetValue("Build_Number"), String)
            Dim stBuildName As String = CType(HKProduct.GetValue("Build_String"), String)
            If String.IsNullOrEmpty(stBuildDate) Then
                Throw New InvalidOperationException
            Else
                mdtBuildDate = CType(stBuildDate, Date)
            End If

            Dim pVersion As System.Version = Nothing
            If Not ParseVersion(stBuildVerString, pVersion) Then
                Throw New InvalidOperationException
            End If
            mverBuildVersion = pVersion
            If Not String.IsNullOrEmpty(stBuildName) Then
                mstrBuildName = stBuildName
            Else
                mstrBuildName = ProductName
            End If
        Catch Excep As Exception
            Throw
        Finally
            If HK IsNot Nothing Then
                HK.Close()
            End If
            If HKProduct IsNot Nothing Then
                HKProduct.Close()
            End If
        End Try
    End Sub
#End Region

#Region "Member Variables"
    Private mdtBuildDate As Date = Nothing
    Private mverBuildVersion As New System.Version
    Private mstrBuildName As String
#End Region

#Region "Methods"
    Public ReadOnly Property BuildDate() As Date
        Get
            Return mdtBuildDate
        End Get
    End Property

    Public ReadOnly Property BuildDateFormatted() As String
        Get
            Return MonthOfYear(mdtBuildDate.Month) & " " & mdtBuildDate.Day & ", " & mdtBuildDate.Year
        End Get
    End Property

    Public ReadOnly Property BuildVersion() As System.Version
        Get
            Return mverBuildVersion
        End Get
    End Property

    Public ReadOnly Property BuildVersionFormatted() As String
        Get
            Return mverBuildVersion.Major & "." & _
            (String.Format("{0,3:000}", CType(mverBuildVersion.Minor, Integer))) & "." & _
            (String.Format("{0,4:0000}", CType(mverBuildVersion.Build, Integer)))
        End Get
    End Property

    Public ReadOnly Property BuildName() As String
        Get
            Return mstrBuildName
        End Get
    End Property

    Public Overrides Function ToString() As String
        If mverBuildVersion Is Nothing Then
            Return MyBase.ToString
        End If
        If String.IsNullOrEmpty(mdtBuildDate) Then
            Return MyBase.ToString
        End If
        Dim strBuildDate As String
        Dim strBuildVersion As String
        Dim verBuildVersion As System.Version = mverBuildVersion

        Dim strProduct As String

        strBuildVersion = (mverBuildVersion.Major & "." & _
            (String.Format("{0,3:000}", CType(mverBuildVersion.Minor, Integer))) & "." & _
            (String.Format("{0,4:0000}", CType(mverBuildVersion.Build, Integer))))

        Dim date1 As Date = Me.BuildDate
        strBuildDate = Me.MonthOfYear(Me.BuildDate.Month) & " " & mdtBuildDate.Day & ", " & mdtBuildDate.Year

        'Default format of string return value
        strProduct = "{0}; {1}; {2};"

        strProduct = "Product: {0}; Version: {1}; Date: {2};"

        If String.IsNullOrEmpty(mstrBuildName) Then
            strProduct = "{1}; {2};"

            strProduct = "Version:{1}; Date:{2};"
        End If

        Return String.Format(strProduct, mstrBuildName, strBuildVersion, strBuildDate)

    End Function
#End Region

#Region "Private Methods"
    Private Function ParseVersion(ByVal VersionString As String, ByRef ParsedVersion As System.Version) As Boolean
        Dim Major As Integer = 0
        Dim Minor As Integer = 0
        Dim Patch As Integer = 0
        Dim Build As Integer = 0
        Dim intParseValue As Integer = 0

        Dim delimArray As Char() = New Char() {"."}

        ParsedVersion = Nothing

        Dim SplitStringValues() As String


        If VersionString.Contains(".") Then
            SplitStringValues = VersionString.Split(delimArray, StringSplitOptions.RemoveEmptyEntries)
            Dim iParameter As Integer = 0
            Dim strParameter As String
            For Each strParameter In SplitStringValues
                iParameter += 1

                Select Case iParameter
                    Case 1
                        ' Major 
                        If Integer.TryParse(strParameter, intParseValue) Then
                            Major = intParseValue
                        End If
                    Case 2
                        ' Minor 
                        If Integer.TryParse(strParameter, intParseValue) Then
                            Minor = intParseValue
                        End If
                    Case 3
                        ' Patch 
                        If Integer.TryParse(strParameter, intParseValue) Then
                            Patch = intParseValue
                        End If
                    Case 4
                        ' Build
                        If Integer.TryParse(strParameter, intParseValue) Then
                            Build = intParseValue
                        End If
                End Select
            Next
            ParsedVersion = New System.Version(Major, Minor, Patch, Build)
            Return True
        Else
            If Not String.IsNullOrEmpty(VersionString) Then
                Major = 0
                If Integer.TryParse(VersionString, intParseValue) Then
                    Major = intParseValue
                    ParsedVersion = New System.Version(Major, Minor, Patch, Build)
                    Return True
                End If
                ParsedVersion = Nothing
                Return False
            Else
                ParsedVersion = Nothing
                Return False
            End If
        End If

    End Function
#End Region

    Function MonthOfYear(ByVal Month As Integer) As String
        Select Case Month
            Case 1 To 12
                Return System.Globalization.DateTimeFormatInfo.CurrentInfo.GetMonthName(Month)
            Case Else
                Throw New ArgumentOutOfRangeException(ParamName:="Month")
        End Select
    End Function

End Class
End Namespace
