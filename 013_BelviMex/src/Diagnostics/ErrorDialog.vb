' Builds a modal frmError from an error's title, description, exception and display settings, or
' hands the exception to EventLogger for logging. Show copies every setting onto a new form, sizes
' it, positions it through CenterDialog and disposes it after it closes. GetFileName builds a
' per-component, per-day log path under the diagnostics folder and creates that folder; LogFile
' exposes the path. ComponentName feeds both the log path and the logger.
Imports System.Reflection
Imports System.IO
Imports System.Windows.Forms

Namespace Diagnostics
Public Class ErrorDialog
    Private mstrDescription As String = ""
    Private mstrTitle As String = ""
    Private moExceptionObject As Exception = Nothing
    Private meDialogSize As DialogSizeConstants = DialogSizeConstants.dsc_Collapsed
    Private mintProductID As Integer
    Private mboolUseTeamFoundationService As Boolean
    ''' <summary>
    ''' Left as Nothing until set; GetFileName then falls back to the entry assembly name, while Log
    ''' passes the value to EventLogger as it is.
    ''' </summary>
    Private mstrComponentName As String

    Public Enum DialogSizeConstants
        dsc_Collapsed
        dsc_Expanded
    End Enum

    Public Sub New()

    End Sub

    Public Sub New(ByVal ProductID As Int32)
        mintProductID = ProductID
    End Sub


    Public Property ProductID() As Integer
        Get
            Return mintProductID
        End Get
        Set(ByVal value As Integer)
            mintProductID = value
        End Set
    End Property

    Public Property DialogSize() As DialogSizeConstants
        Get
            Return meDialogSize
        End Get
        Set(ByVal Value As DialogSizeConstants)
            meDialogSize = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return mstrDescription
        End Get
        Set(ByVal Value As String)
            mstrDescription = Value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return mstrTitle
        End Get
        Set(ByVal Value As String)
            mstrTitle = Value
        End Set
    End Property

    Public Property ExceptionObject() As Exception
        Get
            Return moExceptionObject
        End Get
        Set(ByVal Value As Exception)
            moExceptionObject = Value
        End Set
    End Property

    Public ReadOnly Property LogFile() As String
        Get
            ' Reading this property creates the EventLogs folder if needed, and the name holds
            ' today's date, so reads either side of midnight return different paths.
            Return GetFileName(mstrComponentName)
        End Get
    End Property

    Public Property UseTeamFoundationService() As Boolean
        Get
            Return mboolUseTeamFoundationService
        End Get
        Set(ByVal value As Boolean)
            mboolUseTeamFoundationService = value
        End Set
    End Property

    Private Function GetFileName(ByVal ComponentName As String) As String
        'Purpose : Returns a fully qualified pathname. If a directory 
        '          does not exist, it is created.

        Dim strFileName As String
        Dim strPath As String = String.Empty

        ' Null and empty both mean no component, and the entry assembly's simple name takes its
        ' place in the file name.
        If (String.IsNullOrEmpty(ComponentName)) Then
            ComponentName = Assembly.GetEntryAssembly.GetName().Name
        End If

        Utility.FileUtilities.GetSpecialDirectory(Utility.FileUtilities.SpecialDirectoryConstant.sdc_BelviMex_Diagnostics, strPath)
        
        strPath = Path.Combine(strPath, "EventLogs")

        ' A trailing backslash is added so the folder path given to EnsureFolderExists ends in a
        ' separator; Path.Combine below accepts it either way.
        If Not strPath.EndsWith("\") Then
            strPath = strPath & "\"
        End If

        'Create the directory if it doesn't exist  
        Utility.FileUtilities.EnsureFolderExists(strPath)

        ' Only the text before the first backslash is kept, and the local date makes one file per
        ' component per day. For example, "Reports\Export" gives
        ' "Reports_yyyy-MM-dd_BelviMex_Event_Log.log".
        strFileName = Split(ComponentName, "\")(0).Trim() & "_" & Now.Year.ToString("0000") & "-" & Now.Month.ToString("00") & "-" & Now.Day.ToString("00") & "_BelviMex_Event_Log.log"

        strPath = Path.Combine(strPath, strFileName)

        Return strPath

    End Function

    Public Sub Show(Optional ByVal Owner As IWin32Window = Nothing)
        ' used to put the error dialog into the correct size
        Dim Dialog As New frmError

        Dialog.Title = Title
        Dialog.Description = Description
        Dialog.ExceptionObject = ExceptionObject
        Dialog.DialogSize = meDialogSize
        Dialog.ProductID = mintProductID
        Dialog.UseTeamFoundationService = mboolUseTeamFoundationService

        ' Sizing must happen before CenterDialog, because the unowned branch centers using the
        ' dialog's current Width and Height.
        If meDialogSize = DialogSizeConstants.dsc_Expanded Then
            Dialog.DialogSizeExpand()
        Else
            Dialog.DialogSizeCollapse(False)
        End If

        ' Finally disposes the form even if positioning or ShowDialog throws, since a form shown
        ' with ShowDialog is hidden, not disposed, when it closes.
        Try
            Me.CenterDialog(Dialog, Owner)
            Dialog.ShowDialog(Owner)
        Finally
            Dialog.Dispose()
        End Try
    End Sub

    Private Sub CenterDialog(ByVal Dialog As frmError, ByVal Owner As IWin32Window)
        Dim intWidth As Integer
        Dim intHeight As Integer
        Dim intDialogWidth As Integer
        Dim intDialogHeight As Integer
        Dim intLeft As Integer
        Dim intTop As Integer

        ' With no owner, the dialog is centered on the working area of the screen under the mouse
        ' cursor, which may differ from the primary screen.
        If (Owner Is Nothing) Then
            Dim parentScreen As Screen
            parentScreen = Screen.FromPoint(Cursor.Position)

            intWidth = parentScreen.WorkingArea.Width
            intHeight = parentScreen.WorkingArea.Height
            intDialogWidth = Dialog.Width
            intDialogHeight = Dialog.Height

            ' The halves are Doubles rounded to even when stored: for a 1920x1040 area at 0,0 and
            ' a 500x301 dialog, Left = 960 - 250 = 710 and Top = 520 - 150.5 = 369.5, stored as
            ' 370.
            intLeft = ((intWidth / 2) - (intDialogWidth / 2)) + parentScreen.WorkingArea.Left
            intTop = ((intHeight / 2) - (intDialogHeight / 2)) + parentScreen.WorkingArea.Top

            Dialog.Location = New System.Drawing.Point(intLeft, intTop)
        Else
            Dim ownerControl As System.Windows.Forms.Form = DirectCast(Owner, System.Windows.Forms.Form)
            ' Owner must be a Form, since any other IWin32Window fails the DirectCast; WinForms
            ' then centers the dialog over that owner when it is shown.
            Dialog.StartPosition = FormStartPosition.CenterParent
            Dialog.Owner = DirectCast(Owner, System.Windows.Forms.Form)
        End If
    End Sub

    Public Sub Log()
        'Purpose : Handles writing the error log file entries.

        Dim objLogger As New EventLogger
        objLogger.ComponentName = mstrComponentName
        objLogger.Category = "Unexpected Error"
        objLogger.Source = System.Reflection.Assembly.GetEntryAssembly.GetName().Name
        objLogger.LogException(moExceptionObject)
        objLogger.Dispose()

    End Sub

    ''' <summary>
    ''' Writes one tab-separated line in the header's column order: declaring type, UTC date and
    ''' time, method name, a fixed code of -1, message, stack trace and a fixed response of 0; the
    ''' exception needs a TargetSite and StackTrace.
    ''' </summary>
    Private Sub WriteLogFileEntry(ByVal Writer As StreamWriter)
        Dim dtmTime As DateTime

        'Write a log entry to the specified file

        dtmTime = Date.UtcNow

        Writer.Write(moExceptionObject.TargetSite.DeclaringType.FullName & vbTab) ' Module name
        Writer.Write(dtmTime.ToShortDateString & vbTab)                           ' Date
        Writer.Write(dtmTime.ToShortTimeString & vbTab)                           ' Time
        Writer.Write(moExceptionObject.TargetSite.Name & vbTab)                   ' Source
        Writer.Write(CStr(-1) & vbTab)                                                ' Code
        Writer.Write(moExceptionObject.Message & vbTab)                           ' Description
        ' CRLFs in the stack trace become pipes so the entry stays on one line of the file.
        Writer.Write(moExceptionObject.StackTrace.Replace(vbCrLf, "|") & vbTab)   ' Details
        Writer.Write("0" & vbTab)                   ' Response
        Writer.Write(vbCrLf)
    End Sub

    ''' <summary>
    ''' Emits the eight column titles, each followed by a tab, then CRLF, matching the order and
    ''' trailing tab of WriteLogFileEntry.
    ''' </summary>
    Private Sub WriteLogFileHeader(ByVal Writer As StreamWriter)
        'Write the header entries out
        Writer.Write("Module" & vbTab)
        Writer.Write("Date" & vbTab)
        Writer.Write("Time" & vbTab)
        Writer.Write("Source" & vbTab)
        Writer.Write("Code" & vbTab)
        Writer.Write("Description" & vbTab)
        Writer.Write("Details" & vbTab)
        Writer.Write("Response" & vbTab)
        Writer.Write(vbCrLf)
    End Sub

    Public Property ComponentName() As String
        Get
            Return mstrComponentName
        End Get
        Set(ByVal value As String)
            mstrComponentName = value
        End Set
    End Property

End Class
End Namespace
