Namespace Diagnostics
''' <summary>
''' The error dialog ErrorDialog.Show opens: title, description, the exception's details when
''' expanded, and a way to report the problem through IssueClient.
''' </summary>
Friend Class frmError
    ' Client height of the collapsed dialog: everything above the details box.
    Private Const COLLAPSED_HEIGHT As Integer = 132

    ''' <summary>
    ''' Held so cmdReport_Click can pass the exception itself to IssueClient; txtDetails only ever
    ''' gets its text.
    ''' </summary>
    Private moExceptionObject As Exception = Nothing
    ''' <summary>
    ''' Starts collapsed. cmdDetails_Click reads this to choose between DialogSizeCollapse and
    ''' DialogSizeExpand, and both of those keep it in step with the layout.
    ''' </summary>
    Private meDialogSize As ErrorDialog.DialogSizeConstants = ErrorDialog.DialogSizeConstants.dsc_Collapsed
    Private mintProductID As Integer
    Private mboolUseTeamFoundationService As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property Title() As String
        Get
            Return lblTitle.Text
        End Get
        Set(ByVal Value As String)
            lblTitle.Text = Value
            ' The caption follows the title only when the title is non-empty, so clearing the
            ' title leaves the last caption in place.
            If Not String.IsNullOrEmpty(Value) Then Me.Text = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return lblDescription.Text
        End Get
        Set(ByVal Value As String)
            lblDescription.Text = Value
        End Set
    End Property

    Public Property ExceptionObject() As Exception
        Get
            Return moExceptionObject
        End Get
        Set(ByVal Value As Exception)
            moExceptionObject = Value
            If Value Is Nothing Then
                txtDetails.Text = ""
            Else
                ' Turns every LF into CRLF, then folds back the CR CRLF this makes from an
                ' existing CRLF, so each break shows once. For example, "a" vbCrLf "b" vbLf "c"
                ' first becomes "a" vbCr vbCrLf "b" vbCrLf "c" and then "a" vbCrLf "b" vbCrLf "c".
                txtDetails.Text = Value.ToString.Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf)
            End If
            ' Nothing to report without an exception.
            cmdReport.Enabled = Value IsNot Nothing
        End Set
    End Property

    Public Property DialogSize() As ErrorDialog.DialogSizeConstants
        Get
            Return meDialogSize
        End Get
        Set(ByVal Value As ErrorDialog.DialogSizeConstants)
            ' Only records the size; the window is not resized until DialogSizeExpand or
            ' DialogSizeCollapse is called.
            meDialogSize = Value
        End Set
    End Property

    Public Property ProductID() As Integer
        Get
            Return mintProductID
        End Get
        Set(ByVal Value As Integer)
            mintProductID = Value
        End Set
    End Property

    Public Property UseTeamFoundationService() As Boolean
        Get
            Return mboolUseTeamFoundationService
        End Get
        Set(ByVal Value As Boolean)
            mboolUseTeamFoundationService = Value
        End Set
    End Property

    ''' <summary>Shows the exception details below the buttons.</summary>
    Public Sub DialogSizeExpand()
        meDialogSize = ErrorDialog.DialogSizeConstants.dsc_Expanded
        txtDetails.Visible = True
        ' Fits the window to the details box plus a 12-pixel margin below it.
        Me.ClientSize = New Size(Me.ClientSize.Width, txtDetails.Bottom + 12)
        cmdDetails.Text = "<< Details"
    End Sub

    ''' <summary>Hides the exception details. Refresh redraws the dialog at once.</summary>
    Public Sub DialogSizeCollapse(ByVal Refresh As Boolean)
        meDialogSize = ErrorDialog.DialogSizeConstants.dsc_Collapsed
        txtDetails.Visible = False
        Me.ClientSize = New Size(Me.ClientSize.Width, COLLAPSED_HEIGHT)
        cmdDetails.Text = "Details >>"
        If Refresh Then Me.Refresh()
    End Sub

    Private Sub cmdDetails_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDetails.Click
        ' Toggles the details: an expanded dialog collapses with an immediate redraw, and any
        ' other state expands.
        If meDialogSize = ErrorDialog.DialogSizeConstants.dsc_Expanded Then
            DialogSizeCollapse(True)
        Else
            DialogSizeExpand()
        End If
    End Sub

    Private Sub cmdReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdReport.Click
        ' The product ID and the service choice are handed on so IssueClient can set the issue's
        ' product and pick its submission path. bIssueSent comes back ByRef once the client form
        ' closes.
        Dim oClient As New IssueClient(moExceptionObject)
        Dim bIssueSent As Boolean
        oClient.ProductID = mintProductID
        oClient.UseTeamFoundationService = mboolUseTeamFoundationService
        oClient.ShowDialog(bIssueSent)
        ' One report per error.
        If bIssueSent Then cmdReport.Enabled = False
    End Sub
End Class
End Namespace
