' Exposes a language-aware message box as a plain object: every method and property forwards to
' one frmLanguageAwareMessageBox form created in the constructor. Settings such as Message,
' Caption, Buttons, IconStyle and Language are stored on that form, so values set through
' properties persist between ShowMessageBox calls on the same instance. Each ShowMessageBox
' overload passes its arguments straight to the form's overload with the same parameters and
' returns the DialogResult the form reports.
Imports System.IO.File

Namespace Globalization

Public Class LanguageAwareMessageBox
    Private mofrmMsgBox As frmLanguageAwareMessageBox
    Private mboolSizable As Boolean = False

#Region "Enumerators"

    ''' <summary>
    ''' Button sets the form can show; the values count from 0 in the order listed.
    ''' </summary>
    Public Enum LanguageAwareMessageBoxButtons
        OKOnlyButton
        OKCancelButtons
        RetryCancelButtons
        YesNoButtons
        AbortRetryIgnoreButtons
        YesNoCancelButtons
    End Enum

    ''' <summary>
    ''' Icon choices numbered 0 to 4 in the order listed. They reach the form through the IconStyle
    ''' conversion below.
    ''' </summary>
    Public Enum LanguageAwareMessageBoxIconStyle
        NoIcons
        Critical
        Question
        Exclamation
        Information
    End Enum

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Leaves the form's Language unset; assign the Language property before showing if translated
    ''' text is wanted.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mofrmMsgBox = New frmLanguageAwareMessageBox
    End Sub

    ''' <summary>
    ''' Gives the form the Language object itself, so the table it holds is the one the form reads
    ''' from.
    ''' </summary>
    Public Sub New(ByVal Language As Language)
        MyBase.New()
        mofrmMsgBox = New frmLanguageAwareMessageBox
        mofrmMsgBox.Language = Language
    End Sub

    ''' <summary>
    ''' Shows the box using whatever message, caption and options were set earlier through the
    ''' properties.
    ''' </summary>
    Public Function ShowMessageBox() As System.Windows.Forms.DialogResult
        Return mofrmMsgBox.ShowMessageBox()
    End Function

    Public Function ShowMessageBox(ByVal Message As String) As System.Windows.Forms.DialogResult
        Return mofrmMsgBox.ShowMessageBox(Message)
    End Function

    Public Function ShowMessageBox(ByVal Message As String, ByVal Caption As String) As System.Windows.Forms.DialogResult
        Return mofrmMsgBox.ShowMessageBox(Message, Caption)
    End Function

    Public Function ShowMessageBox(ByVal Message As String, ByVal Caption As String, ByVal IconStyle As LanguageAwareMessageBoxIconStyle) As System.Windows.Forms.DialogResult
        Return mofrmMsgBox.ShowMessageBox(Message, Caption, IconStyle)
    End Function

    Public Function ShowMessageBox(ByVal Message As String, ByVal Caption As String, ByVal IconStyle As LanguageAwareMessageBoxIconStyle, ByVal Buttons As LanguageAwareMessageBoxButtons) As System.Windows.Forms.DialogResult
        Return mofrmMsgBox.ShowMessageBox(Message, Caption, IconStyle, Buttons)
    End Function

    Public Function ShowMessageBox(ByVal Message As String, ByVal Caption As String, ByVal IconStyle As LanguageAwareMessageBoxIconStyle, ByVal Buttons As LanguageAwareMessageBoxButtons, ByVal Sizable As Boolean) As System.Windows.Forms.DialogResult
        Return mofrmMsgBox.ShowMessageBox(Message, Caption, IconStyle, Buttons, Sizable)
    End Function

    Public Function ShowMessageBox(ByVal Message As String, ByVal Caption As String, ByVal IconStyle As LanguageAwareMessageBoxIconStyle, ByVal Buttons As LanguageAwareMessageBoxButtons, ByVal Sizable As Boolean, ByVal SystemModal As Boolean) As System.Windows.Forms.DialogResult
        Return mofrmMsgBox.ShowMessageBox(Message, Caption, IconStyle, Buttons, Sizable, SystemModal)
    End Function

#End Region

#Region "Public Properties"

    Public Property SystemModal() As Boolean
        Get
            Return mofrmMsgBox.SystemModal
        End Get
        Set(ByVal Value As Boolean)
            mofrmMsgBox.SystemModal = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the form's setting, not the mboolSizable field of this class.
    ''' </summary>
    Public Property Sizable() As Boolean
        Get
            Return mofrmMsgBox.Sizable
        End Get
        Set(ByVal Value As Boolean)
            mofrmMsgBox.Sizable = Value
        End Set
    End Property

    Public Property Language() As Language
        Get
            Return mofrmMsgBox.Language
        End Get
        Set(ByVal Value As Language)
            mofrmMsgBox.Language = Value
        End Set
    End Property

    Public Property Message() As String
        Get
            Return mofrmMsgBox.Message
        End Get
        Set(ByVal Value As String)
            mofrmMsgBox.Message = Value
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return mofrmMsgBox.Caption
        End Get
        Set(ByVal Value As String)
            mofrmMsgBox.Caption = Value
        End Set
    End Property

    Public Property Buttons() As LanguageAwareMessageBoxButtons
        Get
            Return mofrmMsgBox.Buttons
        End Get
        Set(ByVal Value As LanguageAwareMessageBoxButtons)
            mofrmMsgBox.Buttons = Value
        End Set
    End Property

    Public Property IconStyle() As LanguageAwareMessageBoxIconStyle
        Get
            Return CType(mofrmMsgBox.IconStyle, LanguageAwareMessageBoxIconStyle)
        End Get
        Set(ByVal Value As LanguageAwareMessageBoxIconStyle)
            ' CType between enums keeps the underlying integer in both directions, so a value set
            ' here is read back unchanged by the getter.
            mofrmMsgBox.IconStyle = CType(Value, System.Windows.Forms.MessageBoxIcon)
        End Set
    End Property

    Public Property DefaultButton() As System.Windows.Forms.MessageBoxDefaultButton
        Get
            Return mofrmMsgBox.DefaultButton
        End Get
        Set(ByVal Value As System.Windows.Forms.MessageBoxDefaultButton)
            mofrmMsgBox.DefaultButton = Value
        End Set
    End Property

    Public Property Options() As System.Windows.Forms.MessageBoxOptions
        Get
            Return mofrmMsgBox.Options
        End Get
        Set(ByVal Value As System.Windows.Forms.MessageBoxOptions)
            mofrmMsgBox.Options = Value
        End Set
    End Property

    Public Property DisplayHelp() As Boolean
        Get
            Return mofrmMsgBox.DisplayHelp
        End Get
        Set(ByVal Value As Boolean)
            mofrmMsgBox.DisplayHelp = Value
        End Set
    End Property

#End Region

End Class

End Namespace
