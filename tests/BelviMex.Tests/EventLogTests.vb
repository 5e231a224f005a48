Imports System.Reflection
Imports System.Windows.Forms
Imports BelviMex.Diagnostics
Imports Xunit

Public Class EventLogTests
    <Fact>
    Public Sub EventViewerListsLoggedEventAndOpensItsDetail()
        ' The GUID makes the message unique, so the row found below belongs to this run and not to
        ' earlier logs.
        Dim strMessage As String = "Event viewer entry " & Guid.NewGuid.ToString("N")
        Dim oLogger As New EventLogger
        oLogger.ComponentName = "TESTS\EVENTS"
        ' Logged as a Failure with the third argument True, the forced form that the second test
        ' shows is written even below the filter level.
        oLogger.LogEvent(EventLogger.EventSeverity.Failure, strMessage, True)
        ' The logger is disposed before the viewer opens, as the second test also does before
        ' reading the log file.
        oLogger.Dispose()

        Dim strRow As String = Nothing
        Dim strDetailType As String = Nothing
        Dim oDialog As New EventLogDialog With {.ComponentName = "TESTS\EVENTS"}
        FormWatcher.WhenShown("EventViewer", Sub(frm)
                                                  Dim lvw As ListView = CType(frm.Controls.Find("lvwEventLog", True)(0), ListView)
                                                  ' The list runs in virtual mode: VirtualListSize
                                                  ' gives the row count, and each Items call fetches
                                                  ' its row from the form.
                                                  For intItem As Integer = 0 To lvw.VirtualListSize - 1
                                                      Dim strText As String = String.Join("|", lvw.Items(intItem).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
                                                      If strText.Contains(strMessage) Then
                                                          strRow = strText
                                                          ' Selecting the matching row is what the details
                                                          ' method below acts on.
                                                          lvw.SelectedIndices.Add(intItem)
                                                      End If
                                                  Next
                                                  ' What Enter or a double click on the row does.
                                                  frm.GetType.GetMethod("ShowSelectedItemDetailsForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, Nothing)
                                                  ' The detail form is found among the open forms by
                                                  ' its type name and closed after its type label is
                                                  ' read.
                                                  Dim frmDetail As Form = Application.OpenForms.Cast(Of Form).First(Function(f) f.GetType.Name = "EventViewerDetail")
                                                  strDetailType = frmDetail.Controls.Find("lblType", True)(0).Text
                                                  frmDetail.Close()
                                              End Sub, Sub() oDialog.ShowDialog(Nothing, New Globalization.Language))
        Assert.NotNull(strRow)
        Assert.Contains("Failure", strRow)
        Assert.Equal("Failure", strDetailType)
    End Sub

    <Fact>
    Public Sub EventsBelowTheFilterLevelAreNotWrittenUnlessForced()
        ' Two unique messages let the log be searched for each one without matches from earlier
        ' runs.
        Dim strQuiet As String = "Quiet " & Guid.NewGuid.ToString("N")
        Dim strForced As String = "Forced " & Guid.NewGuid.ToString("N")
        Dim oLogger As New EventLogger("TESTS\FILTER")
        ' Information without the force flag is expected to fall below the filter, and the assert
        ' below checks that it is not written.
        oLogger.LogEvent(EventLogger.EventSeverity.Information, strQuiet)
        oLogger.LogEvent(EventLogger.EventSeverity.Information, strForced, True)
        Dim strPath As String = oLogger.EventLogPath
        oLogger.Dispose()
        Dim strLog As String = IO.File.ReadAllText(strPath)
        Assert.DoesNotContain(strQuiet, strLog)
        ' The tab-separated severity field must appear in the 200 characters before the forced
        ' message, on the line that holds it.
        Assert.Contains(vbTab & "Information" & vbTab, strLog.Substring(strLog.IndexOf(strForced) - 200))
    End Sub
End Class
