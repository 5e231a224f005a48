Imports System.Windows.Forms
Imports BelviMex.ProFicient.PF4Dialogs
Imports Xunit

Public Class PrompterConfigurationTests

    Private Const App As String = "PF4DialogsTests"

    ''' <summary>
    ''' The settings edited in the configuration control are saved under the configuration's name
    ''' (per user) and come back for that name in any letter case; another name gets the
    ''' machine-wide Default configuration beneath its own.
    ''' </summary>
    <Fact>
    Public Sub SettingsEditedInTheControlComeBackForTheirNameOverTheDefault()
        Dim oDefault As New PrompterConfiguration(App, "Default")
        oDefault.KeepOnTop = True
        oDefault.Save()

        Dim oEdited As New PrompterConfiguration(App, "Line1")
        oEdited.ResetDefaults()
        Using frm As New Form, ctl As New PromptingPropertiesControl With {.PrompterConfiguration = oEdited}
            frm.Controls.Add(ctl)
            frm.Show()
            Dim Box = Function(strName As String) DirectCast(ctl.Controls.Find(strName, True).Single(), CheckBox)
            Dim oPositioner As Positioner = ctl.Controls.Find("ctlPositioner", True).Single()
            Box("chkRestorePosition").Checked = False
            Box("chkAnchorRight").Checked = True
            Box("chkAnchorBottom").Checked = True
            ' The positioner shows the anchors while the position comes from them.
            Assert.Equal(Prompter.Alignments.Right Or Prompter.Alignments.Bottom, oPositioner.Alignment)
            Box("chkFullEntry").Checked = False
            Box("chkLargeFont").Checked = True
            DirectCast(ctl.Controls.Find("nudFontSize", True).Single(), NumericUpDown).Value = 24
            Box("chkKeepOnTop").Checked = False
        End Using
        oEdited.Save()

        Dim oLoaded As New PrompterConfiguration(App, "LINE1")
        Assert.Equal(Prompter.Alignments.Right Or Prompter.Alignments.Bottom, oLoaded.Alignment)
        Assert.False(oLoaded.RestoreLastPosition)
        Assert.False(oLoaded.EntryRequired)
        Assert.True(oLoaded.UseCustomFont)
        Assert.Equal(24, oLoaded.CustomFontSize)
        Assert.False(oLoaded.KeepOnTop)

        Dim oOther As New PrompterConfiguration(App, "Line2")
        Assert.True(oOther.KeepOnTop)
        Assert.True(oOther.EntryRequired)
        Assert.Equal(Prompter.Alignments.None, oOther.Alignment)
    End Sub

End Class
