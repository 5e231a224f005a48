Imports System.IO
Imports System.Windows.Forms
Imports BelviMex.Diagnostics
Imports Xunit

Public Class ErrorDialogTests
    <Fact>
    Public Sub ErrorDialogShowsTheErrorExpandsDetailsAndOpensTheReportForm()
        Dim exError As Exception
        ' The exception is thrown and caught rather than only constructed, so it carries a stack
        ' trace like a real error.
        Try
            Throw New IOException("The disk is full.")
        Catch ex As Exception
            exError = ex
        End Try
        Dim oDialog As New ErrorDialog(3) With {.Title = "Saving failed", .Description = "The file could not be saved.", .ExceptionObject = exError}

        Dim strTitle As String = Nothing, strDescription As String = Nothing
        Dim bCollapsedDetails As Boolean = True, bExpandedDetails As Boolean = False
        Dim bReportFormOpened As Boolean = False
        ' Keys are form type names, the same names the handlers compare with GetType.Name. Each
        ' handler receives that form once it is shown.
        Dim oHandlers As New Dictionary(Of String, Action(Of Form))
        oHandlers("frmError") = Sub(frm)
                                    strTitle = frm.Controls.Find("lblTitle", True)(0).Text
                                    strDescription = frm.Controls.Find("lblDescription", True)(0).Text
                                    Dim txtDetails As Control = frm.Controls.Find("txtDetails", True)(0)
                                    ' Read before the details button is clicked. The assert below
                                    ' expects False, so the details start hidden.
                                    bCollapsedDetails = txtDetails.Visible
                                    CType(frm.Controls.Find("cmdDetails", True)(0), Button).PerformClick()
                                    ' After the click the details box must be visible and hold the
                                    ' exception's message.
                                    bExpandedDetails = txtDetails.Visible AndAlso txtDetails.Text.Contains("The disk is full.")
                                    ' The report click is queued with BeginInvoke, so this handler
                                    ' returns before the click runs.
                                    frm.BeginInvoke(New Action(AddressOf CType(frm.Controls.Find("cmdReport", True)(0), Button).PerformClick))
                                End Sub
        ' Reached only if the report button opened the report form. It closes that form and then
        ' the error form, so no window is left open.
        oHandlers("frmBTClient") = Sub(frm)
                                       bReportFormOpened = True
                                       frm.Close()
                                       Application.OpenForms.Cast(Of Form).First(Function(f) f.GetType.Name = "frmError").Close()
                                   End Sub
        FormWatcher.WhenEach(oHandlers, Sub() oDialog.Show())

        Assert.Equal("Saving failed", strTitle)
        Assert.Equal("The file could not be saved.", strDescription)
        Assert.False(bCollapsedDetails)
        Assert.True(bExpandedDetails)
        Assert.True(bReportFormOpened)
    End Sub

    <Fact>
    Public Sub IssueXmlKeepsItsTimesAndReadsTheOlderShortDates()
        Dim oIssue As Issue = NewIssue()
        ' The times carry hours, minutes and seconds, so the round trip through XML is checked for
        ' more than the date.
        oIssue.EditTime = New Date(2024, 5, 1, 13, 45, 10)
        oIssue.CreateTime = New Date(2024, 4, 30, 8, 0, 0)
        Dim oRead As Issue = NewIssue()
        oRead.XML = oIssue.XML
        Assert.Equal(New Date(2024, 5, 1, 13, 45, 10), oRead.EditTime)
        Assert.Equal(New Date(2024, 4, 30, 8, 0, 0), oRead.CreateTime)

        ' Written before: the date alone, in the writer's short format.
        oRead.XML = "<ISSUE_DAT><F_EDTM>" & New Date(2024, 5, 1).ToShortDateString & "</F_EDTM></ISSUE_DAT>"
        ' The older form holds only the date, so it reads back with a zero time of day.
        Assert.Equal(New Date(2024, 5, 1), oRead.EditTime)
    End Sub

    ' Issue's constructor asks Secur32 for the user's name, which is not to be had here; the
    ' issue is made without it, with the parts its fields start with.
    Private Shared Function NewIssue() As Issue
        ' GetUninitializedObject makes the object without running any constructor, so every field
        ' starts as Nothing.
        Dim oIssue As Issue = CType(System.Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(Issue)), Issue)
        ' The loop fills the three object fields from their types' constructors. Passing True lets
        ' Activator use a non-public one.
        For Each strField As String In {"moErrorInfo", "moSystemInfo", "moProductInfo"}
            Dim oField As System.Reflection.FieldInfo = GetType(Issue).GetField(strField, System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
            oField.SetValue(oIssue, Activator.CreateInstance(oField.FieldType, True))
        Next
        Return oIssue
    End Function
End Class
