Imports System.Windows.Forms
Imports BelviMex.Interop
Imports BelviMex.ProFicient.PF4Dialogs
Imports Xunit

Public Class PrompterTests

    ''' <summary>
    ''' The prompter connects to the DSN itself and shows its prompts with the stored configuration
    ''' (entry required: no Cancel, no closing and no OK until every prompt is filled; anchored to
    ''' the bottom right); the part comes from the list dialog its lookup button opens, and OK
    ''' returns the entries.
    ''' </summary>
    <Fact>
    Public Sub PromptsWithItsConfigurationAndReturnsWhatWasEntered()
        Dim strRun As String = TestDatabase.RunTag()
        Dim oDatabase As quameTo.Database = TestDatabase.Connect()
        Dim oGroup As quameTo.PartGrp = New quameTo.PartGrp With {.Name = "Prompted family " & strRun}
        Assert.True(oGroup.Add(oDatabase))
        Dim oPart As quameTo.PartDat = New quameTo.PartDat With {.Name = "Prompted part " & strRun, .Ptgp = oGroup.Ptgp, .Fctr = 1}
        Assert.True(oPart.Add(oDatabase))
        oDatabase.Disconnect()

        ' The configuration the prompter is created with (DCS is the id for a host of another name).
        Dim oConfiguration As New PrompterConfiguration("DCS", "PF4DialogsTests")
        oConfiguration.EntryRequired = True
        oConfiguration.PromptInTray = False
        oConfiguration.UseLastEntryAsDefault = False
        oConfiguration.RestoreLastPosition = False
        oConfiguration.Alignment = Prompter.Alignments.Right Or Prompter.Alignments.Bottom
        oConfiguration.Save()

        Dim oPrompter As New Prompter("PF4DialogsTests")
        oPrompter.DSN = TestDatabase.DSN
        oPrompter.Add("Part", "Part", Prompter.LookupTables.PartDatList)
        oPrompter.Add("Lot", "Lot number")

        Dim PromptControl = Function(f As Form, intIndex As Integer) DialogDriver.Ctl(Of Panel)(f, "PromptPanel").Controls(intIndex)
        Using oOwner As New Form With {.Text = "PF4Dialogs tests"}
            oOwner.Show()
            Call New DialogDriver() _
                .On("Prompter", Sub(f)
                                    Assert.False(DialogDriver.Ctl(Of Button)(f, "btnCancel").Visible)
                                    Assert.False(DialogDriver.Ctl(Of Button)(f, "btnOK").Enabled)
                                    Dim oArea As Rectangle = Screen.GetWorkingArea(f)
                                    Assert.Equal(New Point(oArea.Right - f.Width, oArea.Bottom - f.Height), f.Location)
                                    Dim btnLookup As Button = PromptControl(f, 0).Controls("btnSelectFromDatabase")
                                    f.BeginInvoke(New Action(AddressOf btnLookup.PerformClick))
                                End Sub) _
                .On("dlgListSelect1", Sub(f)
                                          DialogDriver.Pick(f, "Prompted part " & strRun)
                                          DialogDriver.Click(f, "OK_Button")
                                      End Sub) _
                .On("Prompter", Sub(f)
                                    ' Closing with a prompt still empty is refused (the caption flash needs user32 and is skipped here).
                                    f.Close()
                                    Assert.True(f.Visible)
                                    PromptControl(f, 1).Controls("txtResponse").Text = "L-" & strRun
                                    DialogDriver.ClickWhenEnabled(f, "btnOK")
                                End Sub) _
                .Run(Sub() oPrompter.ShowDialog(oOwner))
        End Using

        Assert.True(oPrompter.mblnOKClicked)
        Assert.Equal("Prompted part " & strRun, oPrompter("Part").Item)
        Assert.Equal("Prompted family " & strRun, oPrompter("Part").Group)
        Assert.Equal("L-" & strRun, oPrompter("Lot").Item)
    End Sub

    ''' <summary>
    ''' The header shows the caller's text once the form is laid out, and an Alt+letter past the
    ''' last prompt (Alt+C with two prompts) is ignored.
    ''' </summary>
    <Fact>
    Public Sub HeaderStaysAndAnAltLetterPastThePromptsIsIgnored()
        Dim oConfiguration As New PrompterConfiguration("DCS", "PF4DialogsAltKeys")
        oConfiguration.EntryRequired = False
        oConfiguration.PromptInTray = False
        oConfiguration.UseLastEntryAsDefault = False
        oConfiguration.Save()

        Dim oPrompter As New Prompter("PF4DialogsAltKeys") With {.Header = "Enter the batch"}
        oPrompter.Add("Batch", "Batch")
        oPrompter.Add("Operator", "Operator")
        Using oOwner As New Form With {.Text = "PF4Dialogs tests"}
            oOwner.Show()
            Call New DialogDriver().On("Prompter", Sub(f)
                                                      Assert.Equal("Enter the batch", DialogDriver.Ctl(Of Label)(f, "lblHeader").Text)
                                                      Dim txtBatch As TextBox = DialogDriver.Ctl(Of Panel)(f, "PromptPanel").Controls(0).Controls("txtResponse")
                                                      GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(txtBatch, {New KeyEventArgs(Keys.Alt Or Keys.C)})
                                                      txtBatch.Text = "B-1"
                                                      DialogDriver.Click(f, "btnOK")
                                                  End Sub).Run(Sub() oPrompter.ShowDialog(oOwner))
        End Using

        Assert.True(oPrompter.mblnOKClicked)
        Assert.Equal("B-1", oPrompter("Batch").Item)
    End Sub

End Class
