''' <summary>
''' Fills the form's labels with the current user name, domain and computer name when it loads, and
''' provides two independent shared helpers that re-encode strings between ASCII and UTF-16.
''' </summary>
Friend Class frmDetails

    Private Sub frmDetails_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim sUserName As String = ""
        Dim sDomain As String = ""
        Dim sComputer As String

        sUserName = Security.Credentials.CurrentUserName
        sDomain = Security.Credentials.CurrentDomainName

        Me.lblUserValue.Text = sUserName
        Me.lblDomainValue.Text = sDomain

        sComputer = My.Computer.Name
        Me.lblMachineValue.Text = sComputer

    End Sub

    Public Shared Function ConvertASCIIToUnicode(ByVal ASCIIString As String) As String
        Dim aBytes As Byte()
        ' ASCII encoding replaces every character above 127 with '?', so this step already loses
        ' non-ASCII text.
        aBytes = System.Text.Encoding.ASCII.GetBytes(ASCIIString)
        ' Each ASCII byte becomes two UTF-16LE bytes, e.g. "Hi" goes from 2 bytes to 4.
        aBytes = System.Text.Encoding.Convert(System.Text.Encoding.ASCII, System.Text.Encoding.Unicode, aBytes)
        Dim sConvertedString As String = ""
        sConvertedString = System.Text.Encoding.Unicode.GetString(aBytes)
        Return sConvertedString

    End Function

    Public Shared Function ConvertUnicodeToASCII(ByVal UnicodeString As String) As String
        Dim aBytes As Byte()
        aBytes = System.Text.Encoding.Unicode.GetBytes(UnicodeString)
        ' Characters outside 0–127 become '?', so "café" returns "caf?".
        aBytes = System.Text.Encoding.Convert(System.Text.Encoding.Unicode, System.Text.Encoding.ASCII, aBytes)
        Dim sConvertedString As String = ""
        sConvertedString = System.Text.Encoding.ASCII.GetString(aBytes)
        Return sConvertedString

    End Function

End Class
