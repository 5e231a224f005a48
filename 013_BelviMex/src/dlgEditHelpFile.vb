' Edits one help topic's entry in a LocalMachine INI section named after the product plus "HELP".
' Product and Topic must be set before the form loads, because Load reads the entry into the text
' box. Each text change writes the entry straight back, so OK and Cancel only set DialogResult,
' and Cancel keeps what was typed.
Imports BelviMex.Utility


Friend Class dlgEditHelpFile
  Private mstrProduct As String
  Private mstrTopic As String

  Public Property Product() As String
    Get
      Return mstrProduct
    End Get
    Set(ByVal value As String)
      mstrProduct = value
    End Set
  End Property

  Public Property Topic() As String
    Get
      Return mstrTopic
    End Get
    Set(ByVal value As String)
      mstrTopic = value
    End Set
  End Property

  Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

    Me.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.Close()

  End Sub

  Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Close()

  End Sub

  Private Sub EditHelpFile_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    Dim strValue As String
    Dim strSection As String


    strSection = mstrProduct & "HELP"
    strValue = INI.IniFile.GetValue(Of String)(INI.HiveConstants.LocalMachine, strSection, mstrTopic, "")
    Me.txtHelpTopicName.Text = strValue

  End Sub

  ''' <summary>
  ''' Runs on every change, including when Load fills the box, so the stored value always tracks the
  ''' text; the first write stores the value just read, and the second stores the box text.
  ''' </summary>
  Private Sub txtHelpTopicName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHelpTopicName.TextChanged

    Dim strTopic As String
    Dim strSection As String


    strSection = mstrProduct & "HELP"
    strTopic = INI.IniFile.GetValue(Of String)(INI.HiveConstants.LocalMachine, strSection, mstrTopic, "")
    INI.IniFile.SetValue(Of String)(INI.HiveConstants.LocalMachine, strSection, mstrTopic, strTopic)

    INI.IniFile.SetValue(Of String)(INI.HiveConstants.LocalMachine, strSection, mstrTopic, Me.txtHelpTopicName.Text)

  End Sub

End Class
