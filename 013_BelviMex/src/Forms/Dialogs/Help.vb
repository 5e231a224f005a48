' Opens help for a product and topic by looking up the topic's link in a local-machine settings
' section named after the product, then starting the external help program with that link. Holding
' Ctrl and Shift first opens an editor dialog for the same product and topic. Cancelling that
' dialog skips the help launch. The enum overload forwards the member name as the product string.
Namespace Forms.Dialogs
Public Class Help

    Public Shared Sub ShowHelp(ByVal Product As String, ByVal Topic As String)

        Dim mstrLink As String
        Dim mstrSection As String

        ' Both Ctrl and Shift must be held. If the dialog closes with any result other than
        ' Cancel, the lookup below still runs.
        If (Windows.Forms.Control.ModifierKeys And Windows.Forms.Keys.Shift) = Windows.Forms.Keys.Shift And (Windows.Forms.Control.ModifierKeys And Windows.Forms.Keys.Control) = Windows.Forms.Keys.Control Then
            Dim mfrm As dlgEditHelpFile
            mfrm = New dlgEditHelpFile
            mfrm.Product = Product
            mfrm.Topic = Topic
            mfrm.ShowDialog()

            ' USER CANCEL
            If mfrm.DialogResult = Windows.Forms.DialogResult.Cancel Then
                mfrm.Dispose()
                mfrm = Nothing
                Exit Sub
            End If

            mfrm.Dispose()
            mfrm = Nothing
        End If

        ' GET THE SECTION NAME
        mstrSection = String.Concat(Product, "HELP")

        ' LOOKUP THE LINK
        mstrLink = Utility.INI.IniFile.GetValue(Utility.INI.HiveConstants.LocalMachine, mstrSection, Topic, "")
        ' The value just read, or the empty default, is written back under the same section and
        ' key.
        Utility.INI.IniFile.SetValue(Utility.INI.HiveConstants.LocalMachine, mstrSection, Topic, mstrLink)

        Try
            '   ACCESS THE HELP SYSTEM
            System.Diagnostics.Process.Start("iiHelp", "APP=" & Product & "&File=" & mstrLink)
        Catch mexError As Exception
            Dim lmsg As New Globalization.LanguageAwareMessageBox
            lmsg.ShowMessageBox("Help System Access FAILED!!!" & "Product = " & Product & "Topic = " & Topic & "Link = " & mstrLink)
            lmsg = Nothing
        End Try

    End Sub

    Public Enum Product
        IDEF
        DMS
        eSPC
        Forms
        ProFicient
        Mail
        GPS
    End Enum

    Public Shared Sub ShowHelp(ByVal Product As Product, ByVal Topic As String)
        ' The enum name is passed as written, so Product.eSPC looks in section "eSPCHELP".
        ShowHelp(Product.ToString, Topic)
    End Sub

End Class
End Namespace
