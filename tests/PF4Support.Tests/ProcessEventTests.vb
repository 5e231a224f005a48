Imports BelviMex.Interop.quameTo
Imports BelviMex.IDEF.Toolkit.ProcessEvent
Imports Xunit
Imports EventReader = BelviMex.ProFicient.PF4Support.ProcessEvent.Reader
Imports EventWriter = BelviMex.ProFicient.PF4Support.ProcessEvent.Writer

''' <summary>
''' These tests check that the ProcessEvent Writer stores an event with its notes, reports no change
''' or an edit on later saves, and refuses unknown references.
''' </summary>
Public Class ProcessEventTests

    ''' <summary>
    ''' The event has exactly one note, so the note comparisons below can join or index the notes
    ''' directly. The names used must match the rows AddMasterRows files, since saving them is
    ''' expected to succeed.
    ''' </summary>
    Private Shared Function NewEvent() As EventInformation
        Dim oEvent As New EventInformation
        oEvent.Type = EventType.General
        oEvent.Name = "Tool change"
        oEvent.Process = "Lathe 3" : oEvent.Part = "H-100" : oEvent.Test = "Diameter" : oEvent.Epid = "E12"
        oEvent.TimeUTC = New Date(2026, 3, 4, 11, 0, 0)
        oEvent.Notes.Add(New EventNote With {.Text = "Insert worn", .Epid = "E12", .TimeUTC = New Date(2026, 3, 4, 11, 1, 0)})
        Return oEvent
    End Function

    <Fact>
    Public Sub SavedEventIsReadBackWithItsNote()
        Dim oDatabase As Database = Connect()
        AddMasterRows(oDatabase)
        Dim oWriter As New EventWriter With {.Database = oDatabase}
        Dim intEvnt As Integer = oWriter.Save(NewEvent())
        Assert.True(intEvnt <> 0, oWriter.StatusDescription)
        Assert.Equal(EventWriter.StatusCodes.scAddSuccessful, oWriter.StatusCode)

        Dim oReader As New EventReader With {.Database = oDatabase}
        Assert.True(oReader.Read(intEvnt), oReader.StatusDescription)
        Dim oRead As EventInformation = oReader.EventInformation
        Assert.Equal({"Tool change", "Lathe 3", "H-100", "Diameter", "E12"}, {oRead.Name, oRead.Process, oRead.Part, oRead.Test, oRead.Epid})
        Assert.Equal(New Date(2026, 3, 4, 11, 0, 0), oRead.TimeUTC)
        ' Each note is flattened to "text|epid" and the notes are joined with "|", so one string
        ' compares the text and employee of every note.
        Assert.Equal("Insert worn|E12", String.Join("|", oRead.Notes.Select(Function(n) n.Text & "|" & n.Epid)))
    End Sub

    <Fact>
    Public Sub SameEventAgainChangesNothingAndAChangedNoteReplacesTheOldOne()
        Dim oDatabase As Database = Connect()
        AddMasterRows(oDatabase)
        Dim oWriter As New EventWriter With {.Database = oDatabase}
        Dim intEvnt As Integer = oWriter.Save(NewEvent())

        ' Saving an identical event returns the same key with scNoChangeRequired.
        Assert.Equal(intEvnt, oWriter.Save(NewEvent()))
        Assert.Equal(EventWriter.StatusCodes.scNoChangeRequired, oWriter.StatusCode)

        Dim oChanged As EventInformation = NewEvent()
        oChanged.Notes(0).Text = "Insert replaced"
        ' Changing only a note's text counts as an edit. The read-back then holds just the new
        ' text, so the old note was replaced rather than kept alongside the new one.
        Assert.Equal(intEvnt, oWriter.Save(oChanged))
        Assert.Equal(EventWriter.StatusCodes.scEditSuccesful, oWriter.StatusCode)
        Dim oReader As New EventReader With {.Database = oDatabase}
        Assert.True(oReader.Read(intEvnt))
        Assert.Equal({"Insert replaced"}, oReader.EventInformation.Notes.Select(Function(n) n.Text).ToArray())
    End Sub

    <Fact>
    Public Sub EventOfAnUnknownEmployeeOrProcessIsRefused()
        Dim oDatabase As Database = Connect()
        AddMasterRows(oDatabase)
        Dim oWriter As New EventWriter With {.Database = oDatabase}
        Dim oEvent As EventInformation = NewEvent()
        oEvent.Epid = "E99"
        Assert.Equal(0, oWriter.Save(oEvent))
        Assert.Equal(EventWriter.StatusCodes.scEmplINfNotFound, oWriter.StatusCode)
        ' The description is expected to carry the rejected value inside an Epid element.
        Assert.Contains("<Epid>E99</Epid>", oWriter.StatusDescription)

        oEvent = NewEvent()
        oEvent.Process = "Press 9"
        Assert.Equal(0, oWriter.Save(oEvent))
        Assert.Equal(EventWriter.StatusCodes.scPrcsDatNotFound, oWriter.StatusCode)
        ' Searching for any event key above 0 must find nothing, so neither refused save wrote an
        ' event.
        Dim oEvents As New EvntInf With {.Evnt = 0, .EvntFlag = SQLFlagConstants.WhereGreater}
        Assert.False(oEvents.Find(oDatabase, 0))
    End Sub

End Class
