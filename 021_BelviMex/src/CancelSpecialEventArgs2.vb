''' <summary>
''' Carries the data for a cancelable event that can also describe how to report a failure, adding a
''' message text, a message box icon and a button set to the inherited Cancel flag. The message
''' defaults to "Error", the icon to Error and the buttons to OK, so a handler that only sets Cancel
''' still leaves a complete set of display values. A Form reference and two untyped slots let the
''' raiser and its handlers pass extra context each way. Every property is a plain read/write field
''' with no checks.
''' </summary>
Public Class CancelSpecialEventArgs2
    Inherits System.ComponentModel.CancelEventArgs

    Private _errorMessage As String = "Error"
    Private _errorIcon As System.Windows.Forms.MessageBoxIcon = System.Windows.Forms.MessageBoxIcon.Error
    Private _errorButtons As System.Windows.Forms.MessageBoxButtons = System.Windows.Forms.MessageBoxButtons.OK
    Private _dialog As System.Windows.Forms.Form
    Private _userProperty1 As Object
    Private _userProperty2 As Object

    Public Property ErrorMessage() As String
        Get
            Return _errorMessage
        End Get
        Set(ByVal Value As String)
            _errorMessage = Value
        End Set
    End Property

    Public Property ErrorIcon() As System.Windows.Forms.MessageBoxIcon
        Get
            Return _errorIcon
        End Get
        Set(ByVal Value As System.Windows.Forms.MessageBoxIcon)
            _errorIcon = Value
        End Set
    End Property

    Public Property ErrorButtons() As System.Windows.Forms.MessageBoxButtons
        Get
            Return _errorButtons
        End Get
        Set(ByVal Value As System.Windows.Forms.MessageBoxButtons)
            _errorButtons = Value
        End Set
    End Property

    Public Property Dialog() As System.Windows.Forms.Form
        Get
            Return _dialog
        End Get
        Set(ByVal Value As System.Windows.Forms.Form)
            _dialog = Value
        End Set
    End Property

    Public Property UserProperty1() As Object
        Get
            Return _userProperty1
        End Get
        Set(ByVal Value As Object)
            _userProperty1 = Value
        End Set
    End Property

    Public Property UserProperty2() As Object
        Get
            Return _userProperty2
        End Get
        Set(ByVal Value As Object)
            _userProperty2 = Value
        End Set
    End Property

End Class
