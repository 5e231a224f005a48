' Saves one process event, with its notes, through the quameTo database objects: it adds the event
' when no match is stored, and otherwise edits it only when it differs from what is stored. Save
' drives the whole path: it checks the connection, turns the input's names into database keys in
' the shared moEvntInf buffer and queues the notes in the shared moEvntCmt buffer. It then looks
' up an existing event and adds, compares or edits it. Database must be set before Save, and
' BuildEvntInf must run before FindEvntInf, because the lookup reuses the part, process and test
' keys resolved there. Each step reports through menumStatusCode and mstrStatusDetails, which
' StatusCode and StatusDescription expose after the call.
Imports BelviMex.Interop

Namespace ProFicient.PF4Support.ProcessEvent
''' <summary>
''' One instance keeps its two buffers across calls, and each Save clears and refills them, so
''' EvntInf shows the result of the latest Save only.
''' </summary>
Public Class Writer
#Region "Members"
    ''' <summary>
    ''' Set through the Database property; every lookup, add, edit and delete in this class runs
    ''' against it.
    ''' </summary>
    Private moDatabase As quameTo.Database
    ''' <summary>
    ''' Event row buffer: BuildEvntInf clears and fills it, AddEvntInf or EditEvntInf writes it, and
    ''' EvntInf exposes it.
    ''' </summary>
    Private moEvntInf As New quameTo.EvntInf
    ''' <summary>
    ''' Queue of note records that BuildEvntCmt fills and AddEventCmt writes as one batch.
    ''' </summary>
    Private moEvntCmt As New quameTo.EvntCmt

    ''' <summary>
    ''' Result of the last Save; it is reset to scNone at the start of each call.
    ''' </summary>
    Private menumStatusCode As StatusCodes
    ''' <summary>
    ''' Extra text for the status, such as the unresolved input in tag form or an event number; when
    ''' empty it adds nothing to StatusDescription.
    ''' </summary>
    Private mstrStatusDetails As String = ""

    ''' <summary>
    ''' Members have no explicit values, so they number from 0 (scNone) upward in the order listed;
    ''' StatusDescription maps each one to its text.
    ''' </summary>
    Enum StatusCodes
        scNone
        scNoDatabase
        scNoConnection
        scLostConnection
        scNameMissing
        scPrcsDatMissing
        scPrcsDatNotFound
        scPartDatNotFound
        scTestDatNotFound
        scEmplINfNotFound
        scAccGrpMissing
        scAccGrpNotFound
        scAccDatNotNotFound
        scCacGrpMissing
        scCacGrpNotFound
        scCacDatNotNotFound
        scNoteTextMissing
        scAddEvntInfFailed
        scEditEvntInfFailed
        scAddEvntCmtFailed
        scAddSuccessful
        scEditSuccesful
        scNoChangeRequired
    End Enum
#End Region
#Region "Properties"
    Public ReadOnly Property StatusCode() As StatusCodes
        Get
            Return menumStatusCode
        End Get
    End Property
    Public ReadOnly Property StatusDescription() As String
        Get
            Dim strDetail As String

            strDetail = ""
            ' Length > Nothing compares with 0, so the details are bracketed only when present:
            ' scPrcsDatNotFound with details "<Process>P1</Process>" gives "Process not found
            ' (<Process>P1</Process>)".
            If mstrStatusDetails.Length > Nothing Then strDetail = " (" & mstrStatusDetails & ")"

            Select Case menumStatusCode
                Case StatusCodes.scNone : Return ("No Error Encountered" & strDetail)
                Case StatusCodes.scNoDatabase : Return ("Invalid Database Object" & strDetail)
                Case StatusCodes.scNoConnection : Return ("No Database Connection" & strDetail)
                Case StatusCodes.scLostConnection : Return ("Lost Database Connection" & strDetail)
                Case StatusCodes.scNameMissing : Return ("Event Name Missing" & strDetail)
                Case StatusCodes.scPartDatNotFound : Return ("Part not found" & strDetail)
                Case StatusCodes.scPrcsDatNotFound : Return ("Process not found" & strDetail)
                Case StatusCodes.scPrcsDatMissing : Return ("Process is missing" & strDetail)
                Case StatusCodes.scTestDatNotFound : Return ("Test not found" & strDetail)
                Case StatusCodes.scEmplINfNotFound : Return ("Employee not found" & strDetail)
                Case StatusCodes.scAccGrpMissing : Return ("Assignable Cause Group missing" & strDetail)
                Case StatusCodes.scAccGrpNotFound : Return ("Assignable Cause Group not found" & strDetail)
                Case StatusCodes.scAccDatNotNotFound : Return ("Assignable Cause Code not found" & strDetail)
                Case StatusCodes.scCacGrpMissing : Return ("Corrective Action Group missing" & strDetail)
                Case StatusCodes.scCacGrpNotFound : Return ("Corrective Action Group not found" & strDetail)
                Case StatusCodes.scCacDatNotNotFound : Return ("Corrective Action Code not found" & strDetail)
                Case StatusCodes.scNoteTextMissing : Return ("Event Note missing" & strDetail)
                Case StatusCodes.scAddEvntInfFailed : Return ("Unable to Add Event Information" & strDetail)
                Case StatusCodes.scEditEvntInfFailed : Return ("Unable to Edit Event Information" & strDetail)
                Case StatusCodes.scAddEvntCmtFailed : Return ("Unable to Add Event Comments" & strDetail)
                Case StatusCodes.scAddSuccessful : Return ("Added successfully" & strDetail)
                Case StatusCodes.scEditSuccesful : Return ("Edited succesfully" & strDetail)
                Case StatusCodes.scNoChangeRequired : Return ("No change required" & strDetail)

            End Select
            ' Reached only for a value outside the enum, such as CType(99, StatusCodes), which
            ' gives "Unknown Error (99)" with the details left out.
            Return "Unknown Error (" & CInt(menumStatusCode) & ")"
        End Get
    End Property
    ''' <summary>
    ''' Exposes the event buffer from the most recent Save, typed as Object.
    ''' </summary>
    Public ReadOnly Property EvntInf() As Object
        Get
            Return moEvntInf
        End Get
    End Property
    Public Property Database() As Object
        Get
            Return moDatabase
        End Get
        Set(ByVal value As Object)
            ' CType throws for an object that is not an quameTo.Database. Nothing is accepted
            ' here and caught later by ValidateDatabase.
            moDatabase = CType(value, quameTo.Database)
        End Set
    End Property

#End Region
#Region "Main"
    ''' <summary>
    ''' Returns the event number that was added, edited or found unchanged, and 0 on any failure,
    ''' with the reason in StatusCode.
    ''' </summary>
    Public Function Save(ByVal EventInformation As BelviMex.IDEF.Toolkit.ProcessEvent.EventInformation) As Integer
        ' This local shadows the moEvntInf field, so the release below frees only the lookup
        ' result and leaves the built buffer for AddEvntInf or EditEvntInf.
        Dim moEvntInf As quameTo.EvntInf

        ' Reset so that a status from an earlier call cannot leak into this one.
        menumStatusCode = StatusCodes.scNone
        mstrStatusDetails = ""

        If ValidateDatabase() = False Then Return 0
        ' Must come before FindEvntInf, which reads the part, process and test keys resolved here.
        If BuildEvntInf(EventInformation) = False Then Return 0
        If BuildEvntCmt(EventInformation) = False Then Return 0

        moEvntInf = FindEvntInf(EventInformation)

        '' Add or edit Event
        Save = moEvntInf.Evnt
        ' The event number is copied out before the COM object is released.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(moEvntInf) : moEvntInf = Nothing

        ' An event number of zero is taken to mean the event is not stored yet.
        If Save = 0 Then
            '' Event does not exist: Add Event to database...
            Save = AddEvntInf()
        Else
            '' Event exists: Compare with the current database values
            '' and look for changes
            If CompareEventInformation(Save, EventInformation) Then Return Save

            ' Changes found for this Event: edit and save changes...
            Save = EditEvntInf(Save)
        End If
    End Function
    ''' <summary>
    ''' Returns True only when the stored event, read back through Reader, matches the input in
    ''' every compared field; a failed read counts as a change, so Save goes on to edit. Names,
    ''' codes and employee ids compare case-insensitively, times and flags exactly, and note text
    ''' case-sensitively. On a full match it sets scNoChangeRequired with the event number as
    ''' details.
    ''' </summary>
    Private Function CompareEventInformation(ByVal Evnt As Integer, ByVal EventInformation As BelviMex.IDEF.Toolkit.ProcessEvent.EventInformation) As Boolean
        Dim oReader As ProcessEvent.Reader
        oReader = New ProcessEvent.Reader
        ' The reader shares this writer's connection.
        oReader.Database = moDatabase

        If oReader.Read(Evnt) = False Then Return False

        '' Compare Names...
        If StrComp(oReader.EventInformation.Name, EventInformation.Name, CompareMethod.Text) <> Nothing Then Return False

        '' Compare Parts...
        If StrComp(oReader.EventInformation.Part, EventInformation.Part, CompareMethod.Text) <> Nothing Then Return False

        '' Compare Processes...
        If StrComp(oReader.EventInformation.Process, EventInformation.Process, CompareMethod.Text) <> Nothing Then Return False

        '' Compare Tests...
        If StrComp(oReader.EventInformation.Test, EventInformation.Test, CompareMethod.Text) <> Nothing Then Return False

        '' Compare EPIDs...
        If StrComp(oReader.EventInformation.Epid, EventInformation.Epid, CompareMethod.Text) <> Nothing Then Return False

        '' Compare Flags...
        If oReader.EventInformation.Flag <> EventInformation.Flag Then Return False

        '' Compare Times...
        If oReader.EventInformation.TimeUTC <> EventInformation.TimeUTC Then Return False

        '' Comound tests...
        If oReader.EventInformation.Type <> EventInformation.Type Then Return False
        ' Assignable cause and corrective action entries compare by item text only; their group
        ' names take no part in the comparison.
        If StrComp(oReader.EventInformation.Acc.Item, EventInformation.Acc.Item, CompareMethod.Text) <> Nothing Then Return False
        If StrComp(oReader.EventInformation.AccEpid, EventInformation.AccEpid, CompareMethod.Text) <> Nothing Then Return False
        If oReader.EventInformation.AccTimeUTC <> EventInformation.AccTimeUTC Then Return False
        If StrComp(oReader.EventInformation.Cac.Item, EventInformation.Cac.Item, CompareMethod.Text) <> Nothing Then Return False
        If StrComp(oReader.EventInformation.CacEpid, EventInformation.CacEpid, CompareMethod.Text) <> Nothing Then Return False
        If oReader.EventInformation.CacTimeUTC <> EventInformation.CacTimeUTC Then Return False

        '' Compare notes...
        If oReader.EventInformation.Notes.Count <> EventInformation.Notes.Count Then Return False
        Dim index As Integer
        ' Each stored note must find an input note with the same TimeUTC, and the counts were
        ' already checked equal. Only the first input note with that time is compared. Example: a
        ' stored note at 10:00 reading "ok" against an input note at 10:00 reading "OK" returns
        ' False, because text compares binary.
        For index = Nothing To oReader.EventInformation.Notes.Count - 1
            Dim enote As BelviMex.IDEF.Toolkit.ProcessEvent.EventNote
            enote = oReader.EventInformation.Notes(index)
            Dim found As Boolean
            found = False
            Dim cmpIndex As Integer
            For cmpIndex = Nothing To EventInformation.Notes.Count - 1
                Dim cmpEnote As BelviMex.IDEF.Toolkit.ProcessEvent.EventNote
                cmpEnote = EventInformation.Notes(cmpIndex)

                If enote.TimeUTC = cmpEnote.TimeUTC Then
                    If StrComp(enote.Text, cmpEnote.Text, CompareMethod.Binary) <> Nothing Then Return False
                    If StrComp(enote.Epid, cmpEnote.Epid, CompareMethod.Text) <> Nothing Then Return False
                    found = True
                    Exit For
                End If
            Next
            ' A stored note with no input note at the same time counts as a change.
            If found = False Then Return False
        Next

        '' No Change Required
        menumStatusCode = StatusCodes.scNoChangeRequired
        ' The event number becomes the details, e.g. "No change required (42)".
        mstrStatusDetails = CStr(Evnt)

        Return True
    End Function
#End Region
#Region "Private"
    ''' <summary>
    ''' Runs three checks in order: an object is set, it reports connected, and CheckConnection
    ''' confirms the link still works. The details stay empty for these codes.
    ''' </summary>
    Private Function ValidateDatabase() As Boolean
        If moDatabase Is Nothing Then
            menumStatusCode = StatusCodes.scNoDatabase : Return False
        End If

        '' Check for connected database...
        If moDatabase.IsConnected = False Then
            menumStatusCode = StatusCodes.scNoConnection
            Return False
        End If

        '' CAUTION!
        ''  Accessing the state of this property can have a devastating affect
        ''  on your PC memory (resources). Do not access this property at the
        ''  same rate at which you expect to give up a stack layer.
        If (CType(moDatabase, quameTo._Database).CheckConnection(False) = False) Then
            menumStatusCode = StatusCodes.scLostConnection
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Fills moEvntInf from the input, turning each name into its database key. It stops at the
    ''' first missing required value or unresolved name, setting the matching status code and the
    ''' input wrapped in its tag as details. Name and Process are required; Epid, Part, Test, the
    ''' assignable cause and corrective action items and their employee ids are optional, but each
    ''' must resolve when given. A key of 0 from a lookup is treated as not found.
    ''' </summary>
    Private Function BuildEvntInf(ByVal EventInformation As BelviMex.IDEF.Toolkit.ProcessEvent.EventInformation) As Boolean
        Dim oPrcsDat As quameTo.PrcsDat
        Dim oEmplInf As quameTo.EmplInf
        Dim oPartDat As quameTo.PartDat

        '' Clear buffer...
        moEvntInf.Clear()

        '' Get Type
        moEvntInf.Typ = CInt(EventInformation.Type)

        '' Get Name
        moEvntInf.Name = EventInformation.Name
        If moEvntInf.Name.Length = Nothing Then
            menumStatusCode = StatusCodes.scNameMissing : mstrStatusDetails = "<Name>???</Name>"
            Return False
        End If

        '' Get Epid(user) --Note: the following is redundant in case the DB does
        '' this auto-magically using the User information.
        If EventInformation.Epid.Length > Nothing Then
            ' The lookup object supplies the employee key; a key of 0 means no employee has that
            ' id.
            oEmplInf = DatabaseSupport.FindEmplInf(moDatabase, EventInformation.Epid)
            moEvntInf.Empl = oEmplInf.Empl
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oEmplInf) : oEmplInf = Nothing
            If moEvntInf.Empl = Nothing Then
                menumStatusCode = StatusCodes.scEmplINfNotFound
                ' Replace swaps the x placeholder for the input, so Epid "E7" gives
                ' "<Epid>E7</Epid> ".
                mstrStatusDetails = Replace("<Epid>x</Epid> ", "x", EventInformation.Epid)
                Return False
            End If
        End If

        '' Get Times...
        If EventInformation.TimeUTC <= #1/1/1970# Then
            ' A time at or before 1/1/1970, which includes the default Date value, counts as not
            ' given, and the event is stamped with the current UTC time.
            moEvntInf.Evtm = Now.ToUniversalTime
        Else
            moEvntInf.Evtm = EventInformation.TimeUTC
        End If

        '' Get Process Names...
        If EventInformation.Process.Length = Nothing Then
            menumStatusCode = StatusCodes.scPrcsDatMissing
            mstrStatusDetails = "<Process>???</Process>"
            Return False
        End If

        oPrcsDat = DatabaseSupport.FindPrcsDat(moDatabase, EventInformation.Process)
        moEvntInf.Prcs = oPrcsDat.Prcs
        System.Runtime.InteropServices.Marshal.ReleaseComObject(oPrcsDat) : oPrcsDat = Nothing
        If moEvntInf.Prcs = Nothing Then
            menumStatusCode = StatusCodes.scPrcsDatNotFound
            mstrStatusDetails = Replace("<Process>x</Process>", "x", EventInformation.Process)
            Return False
        End If

        '' Get Part...
        If EventInformation.Part.Length > Nothing Then
            oPartDat = DatabaseSupport.FindPartDat(moDatabase, EventInformation.Part)
            moEvntInf.Part = oPartDat.Part
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oPartDat) : oPartDat = Nothing
            If moEvntInf.Part = Nothing Then
                menumStatusCode = StatusCodes.scPartDatNotFound
                mstrStatusDetails = Replace("<Part>x</Part>", "x", EventInformation.Part)
                Return False
            End If
        End If

        '' Get Test...
        If EventInformation.Test.Length > Nothing Then
            ' Part and Test keep their cleared values when not given, and FindEvntInf still
            ' matches on those values.
            moEvntInf.Test = DatabaseSupport.FindTestDat(moDatabase, EventInformation.Test).Test
            '' Make certain the test exist... to do this you *may* want the
            '' part first.
            If moEvntInf.Test = Nothing Then
                menumStatusCode = StatusCodes.scTestDatNotFound
                mstrStatusDetails = Replace("<Test>x</Test>", "x", EventInformation.Test)
                Return False
            End If
        End If

        '' Get Subgroup time...
        moEvntInf.Sgtm = EventInformation.SubgroupTimeUTC

        '' Get Assignable cause...
        Dim lngGroup As Integer
        Dim oAcgp As quameTo.AccGrp
        Dim oAccDat As quameTo.AccDat
        ' The group is needed, and checked, only when an item is given; the item is then looked up
        ' within the resolved group key. Example: Group "Tooling" with Item "Worn" resolves the
        ' group first and then looks up "Worn" inside it, and a miss at either step stops the
        ' build.
        If EventInformation.Acc.Item.Length > Nothing Then
            If EventInformation.Acc.Group.Length = Nothing Then
                mstrStatusDetails = "<Acc><Group>???</Group></Acc>"
                menumStatusCode = StatusCodes.scAccGrpMissing
                Return False
            End If
            oAcgp = DatabaseSupport.FindAccGrp(moDatabase, EventInformation.Acc.Group)
            lngGroup = oAcgp.Acgp
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oAcgp) : oAcgp = Nothing
            ' A group key of 0 means the group name did not resolve.
            If lngGroup = Nothing Then
                mstrStatusDetails = Replace("<Acc><Group>x</Group></Acc>", "x", EventInformation.Acc.Group)
                menumStatusCode = StatusCodes.scAccGrpNotFound
                Return False
            End If
            oAccDat = DatabaseSupport.FindAccDat(moDatabase, EventInformation.Acc.Item, lngGroup)
            moEvntInf.Acc = oAccDat.Acc
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oAccDat) : oAccDat = Nothing
            If moEvntInf.Acc = Nothing Then
                mstrStatusDetails = Replace("<Acc><Item>x</Item></Acc>", "x", EventInformation.Acc.Item)
                menumStatusCode = StatusCodes.scAccDatNotNotFound
                Return False
            End If
        End If

        '' Get Assignable cause employ id...
        If EventInformation.AccEpid.Length > Nothing Then
            ' Uses the same employee lookup as Epid and reports the same scEmplINfNotFound code;
            ' the tag in the details shows which id failed.
            Dim oEmplInf1 As quameTo.EmplInf
            oEmplInf1 = DatabaseSupport.FindEmplInf(moDatabase, EventInformation.AccEpid)
            moEvntInf.Acem = oEmplInf1.Empl
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oEmplInf1) : oEmplInf1 = Nothing
            If moEvntInf.Acem = Nothing Then
                mstrStatusDetails = Replace("<AccEpid>x</AccEpid>", "x", EventInformation.AccEpid)
                menumStatusCode = StatusCodes.scEmplINfNotFound
                Return False
            End If
        End If

        '' Get Assignable cause time...
        moEvntInf.Actm = EventInformation.AccTimeUTC

        '' Get corrective action...
        Dim lngCategory As Integer
        Dim oCacGrp As quameTo.CacGrp
        Dim oCacDat As quameTo.CacDat
        ' Follows the assignable cause pattern: a group is required with an item, the group key is
        ' resolved, then the item is looked up within that group.
        If EventInformation.Cac.Item.Length > Nothing Then
            If EventInformation.Cac.Group.Length = Nothing Then
                mstrStatusDetails = "<Cac><Group>???</Group></Cac>"
                menumStatusCode = StatusCodes.scCacGrpMissing
                Return False
            End If
            oCacGrp = DatabaseSupport.FindCacGrp(moDatabase, EventInformation.Cac.Group)
            lngCategory = oCacGrp.Cagp
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oCacGrp) : oCacGrp = Nothing
            If lngCategory = Nothing Then
                mstrStatusDetails = Replace("<Cac><Group>x</Group></Cac>", "x", EventInformation.Cac.Group)
                menumStatusCode = StatusCodes.scCacGrpNotFound
                Return False
            End If
            oCacDat = DatabaseSupport.FindCacDat(moDatabase, EventInformation.Cac.Item, lngCategory)
            moEvntInf.Cac = oCacDat.Cac
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oCacDat) : oCacDat = Nothing
            If moEvntInf.Cac = Nothing Then
                mstrStatusDetails = Replace("<Cac><Item>x</Item></Cac>", "x", EventInformation.Cac.Item)
                menumStatusCode = StatusCodes.scCacDatNotNotFound
                Return False
            End If
        End If

        '' Get Corrective action employee id...
        If EventInformation.CacEpid.Length > Nothing Then
            Dim oEmplInf1 As quameTo.EmplInf
            oEmplInf1 = DatabaseSupport.FindEmplInf(moDatabase, EventInformation.CacEpid)
            moEvntInf.Caem = oEmplInf1.Empl
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oEmplInf1) : oEmplInf1 = Nothing
            If moEvntInf.Caem = Nothing Then
                mstrStatusDetails = Replace("<CacEpid>x</CacEpid>", "x", EventInformation.CacEpid)
                menumStatusCode = StatusCodes.scEmplINfNotFound
                Return False
            End If
        End If

        '' Get Corrective action time...
        moEvntInf.Catm = EventInformation.CacTimeUTC

        '' Get the event flag --This is the "has been scraped" field--...
        moEvntInf.Flag = EventInformation.Flag

        '' Get the Creation time...
        moEvntInf.Crtm = Now.ToUniversalTime

        '' Get the Edit times...
        moEvntInf.Edtm = Now.ToUniversalTime
        ' Edtm is flagged for update on every build; CrtmFlag is set just below, and only when the
        ' input carries a creation time.
        moEvntInf.EdtmFlag = quameTo.SQLFlagConstants.UpdateField

        '' In case the database can't do this automagically, we do it based
        '' on the PC clock
        If EventInformation.Crtm > #1/1/1970# Then
            moEvntInf.Crtm = EventInformation.Crtm
            moEvntInf.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
        End If
        ' An input edit time replaces the clock value; EdtmFlag is already set. AddEventCmt later
        ' copies this Edtm into every note.
        If EventInformation.Edtm > #1/1/1970# Then
            moEvntInf.Edtm = EventInformation.Edtm
        End If

        '' Try to use the "Added By" information if given; otherwise default
        '' to user-id - who happens to be the current user if they "logged in"
        '' of the iDataAccess class.
        If EventInformation.User.Length > Nothing Then
            ' A returned key above 0 marks User for update; EditEvntInf flags User regardless.
            moEvntInf.User = DatabaseSupport.FindAddEmplBuffer(moDatabase, EventInformation.User, Nothing)
            If moEvntInf.User > Nothing Then moEvntInf.UserFlag = quameTo.SQLFlagConstants.UpdateField
        End If

        Return True
    End Function
    ''' <summary>
    ''' Queues one note record per input note in moEvntCmt and writes nothing to the database yet. A
    ''' note with empty text stops the build with scNoteTextMissing and leaves the queue partly
    ''' filled. A note with no time after 1/1/1970 gets the current UTC time plus one second for
    ''' each earlier undated note, so three undated notes land at now, now+1s and now+2s. Dated
    ''' notes keep their own time and do not advance the offset.
    ''' </summary>
    Private Function BuildEvntCmt(ByVal EventInformation As BelviMex.IDEF.Toolkit.ProcessEvent.EventInformation) As Boolean
        ' oEvntCmt is a scratch record that is reused for every note and cleared before each one.
        Dim oEvntCmt As New quameTo.EvntCmt, iCrtmOffset As Integer
        moEvntCmt.Clear()
        For Each enote As BelviMex.IDEF.Toolkit.ProcessEvent.EventNote In EventInformation.Notes
            If enote.Text.Length = Nothing Then
                menumStatusCode = StatusCodes.scNoteTextMissing : mstrStatusDetails = "<Note><Text>???</Text></Note>"
                System.Runtime.InteropServices.Marshal.ReleaseComObject(oEvntCmt) : oEvntCmt = Nothing
                Return False
            End If
            oEvntCmt.Clear()
            oEvntCmt.Note = enote.Text
            ' The note's Epid is stored as given, with no employee lookup like the one done for
            ' the event's ids.
            oEvntCmt.Empl = enote.Epid
            If enote.TimeUTC <= #1/1/1970# Then
                oEvntCmt.Crtm = Now.ToUniversalTime.AddSeconds(iCrtmOffset)
                iCrtmOffset += 1
            Else
                oEvntCmt.Crtm = enote.TimeUTC
            End If
            moEvntCmt.AddRec(oEvntCmt)
        Next

        ' The scratch record is released on both the success path and the empty-text path.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(oEvntCmt) : oEvntCmt = Nothing
        Return True
    End Function
#End Region
#Region "Data Access - Add, Edit, Delete, Find"
    ' Add an event to the database
    Private Function AddEvntInf() As Integer

        ' NoAutomaticDate leaves the times as BuildEvntInf set them. The notes are written only
        ' after Add succeeds, so AddEventCmt stamps them with the Evnt the buffer holds after the
        ' add. Returns that event number, or 0 (Nothing) with the status set; if Add succeeds but
        ' the notes fail, the event row already added is left in place.
        Try
            If moEvntInf.Add(moDatabase, quameTo.DatabaseAddConstants.NoAutomaticDate) = False Then
                menumStatusCode = StatusCodes.scAddEvntInfFailed : mstrStatusDetails = ""
                Return Nothing
            End If

            If AddEventCmt() = False Then Return Nothing
            ' The details carry the Evnt held by the note queue.
            menumStatusCode = StatusCodes.scAddSuccessful : mstrStatusDetails = CStr(moEvntCmt.Evnt)
            AddEvntInf = moEvntInf.Evnt

        Catch err As Exception
            ' Any exception becomes scAddEvntInfFailed with its message in the details.
            menumStatusCode = StatusCodes.scAddEvntInfFailed : mstrStatusDetails = "AddEvntInf: Unexpected Error:" & err.Message
            '' Assume RTE - like mssql-svr is down...
            '' Clean up by returning "0" for this SUBroutine call.
            Return Nothing
        End Try

    End Function

    ' Edit an event with the information from the event
    Private Function EditEvntInf(ByVal Evnt As Integer) As Integer

        ' The order matters: old notes are deleted, the new ones are added under the same event
        ' number, and only then is the event row updated. Returns Evnt once Edit completes, and 0
        ' (Nothing) when a note step fails or anything throws.
        Try
            '' Remove the comment from the database and re-add it...
            If DeleteEvntCmt(Evnt) = False Then
                ' DeleteEvntCmt leaves its own reason in the details, so only the code is set
                ' here.
                menumStatusCode = StatusCodes.scEditEvntInfFailed
                Return Nothing
            End If

            ' AddEventCmt stamps this Evnt into every note, so it is set first.
            moEvntInf.Evnt = Evnt
            If AddEventCmt() = False Then
                menumStatusCode = StatusCodes.scEditEvntInfFailed
                Return Nothing
            End If

            ' The success status is set before the row update; an exception from Edit replaces it
            ' in the Catch.
            menumStatusCode = StatusCodes.scEditSuccesful : mstrStatusDetails = CStr(moEvntCmt.Evnt)

            '' Set the Evnt flag
            ' Evnt selects the row to change. Every other listed column is flagged UpdateField, so
            ' columns the input left empty are overwritten with whatever the cleared buffer holds,
            ' not kept.
            moEvntInf.EvntFlag = quameTo.SQLFlagConstants.WhereEqual

            '' Set the rest of the fields' flags
            moEvntInf.EmplFlag = quameTo.SQLFlagConstants.UpdateField
            ' CrtmFlag and EdtmFlag are not set here and keep what BuildEvntInf chose, so an edit
            ' rewrites the stored creation time only when the input gave one.
            moEvntInf.AccFlag = quameTo.SQLFlagConstants.UpdateField
            moEvntInf.AcemFlag = quameTo.SQLFlagConstants.UpdateField
            moEvntInf.ActmFlag = quameTo.SQLFlagConstants.UpdateField
            moEvntInf.CacFlag = quameTo.SQLFlagConstants.UpdateField
            moEvntInf.CaemFlag = quameTo.SQLFlagConstants.UpdateField
            moEvntInf.CatmFlag = quameTo.SQLFlagConstants.UpdateField
            moEvntInf.DsblFlag = quameTo.SQLFlagConstants.UpdateField
            moEvntInf.EmplFlag = quameTo.SQLFlagConstants.UpdateField
            moEvntInf.FlagFlag = quameTo.SQLFlagConstants.UpdateField
            moEvntInf.RfcFlag = quameTo.SQLFlagConstants.UpdateField
            moEvntInf.TrtmFlag = quameTo.SQLFlagConstants.UpdateField
            moEvntInf.UserFlag = quameTo.SQLFlagConstants.UpdateField
            moEvntInf.EvtmFlag = quameTo.SQLFlagConstants.UpdateField
            moEvntInf.PartFlag = quameTo.SQLFlagConstants.UpdateField
            moEvntInf.PrcsFlag = quameTo.SQLFlagConstants.UpdateField
            moEvntInf.SgtmFlag = quameTo.SQLFlagConstants.UpdateField
            moEvntInf.TestFlag = quameTo.SQLFlagConstants.UpdateField
            moEvntInf.TypFlag = quameTo.SQLFlagConstants.UpdateField

            '' Update the database with the information in the loaded buffer...
            moEvntInf.Edit(moDatabase)

            Return Evnt

        Catch err As Exception
            menumStatusCode = StatusCodes.scEditEvntInfFailed : mstrStatusDetails = "EditEvntInf: Unexpected Error:" & err.Message
            '' Assume RTE - like MSSQL-SVR is down...
            '' Clean up by returning "0" for this SUBroutine call.
            Return Nothing
        End Try

    End Function

    ' Add all the notes from the event to the database
    Private Function AddEventCmt() As Boolean

        Try
            ' With an empty queue there is nothing to write, and True is returned so that an add
            ' or edit still succeeds.
            If moEvntCmt.FirstRec = False Then
                '' No notes
                Return True
            End If

            '' Add each note to the database
            Do
                ' Each queued note is stamped with the event's number and edit time and written
                ' back into its record; with event 42 and edit time T, every note gets Evnt 42 and
                ' Edtm T.
                moEvntCmt.Evnt = moEvntInf.Evnt
                moEvntCmt.Edtm = moEvntInf.Edtm
                moEvntCmt.UpdateRec(moEvntCmt)
            Loop While moEvntCmt.NextRec

            ' All queued notes go to the database in one AddBuffer call and keep their own Crtm
            ' because of NoAutomaticDate.
            If moEvntCmt.AddBuffer(moDatabase, quameTo.DatabaseAddConstants.NoAutomaticDate) Then
                Return True
            Else
                menumStatusCode = StatusCodes.scAddEvntCmtFailed : mstrStatusDetails = "AddEventCmt: DBLIB Error"
            End If

        Catch err As Exception
            menumStatusCode = StatusCodes.scAddEvntCmtFailed : mstrStatusDetails = "AddEventCmt: Unexpected Error:" & err.Message
        End Try

        ' Reached after a failed AddBuffer or an exception.
        Return False
    End Function

    ' Deletes the notes from the event.
    Private Function DeleteEvntCmt(ByVal Evnt As Integer) As Boolean
        ' This local shadows the moEvntCmt field, so the delete leaves the queue of new notes
        ' untouched.
        Dim moEvntCmt As New quameTo.EvntCmt

        Try
            moEvntCmt.Evnt = Evnt
            ' Evnt with WhereEqual selects every note that belongs to the event.
            moEvntCmt.EvntFlag = quameTo.SQLFlagConstants.WhereEqual

            '' Check to see if this Request has any notes
            If moEvntCmt(moDatabase) = 0 Then Return (True)

            '' Delete all the event comments for this request for the given event
            If moEvntCmt.Delete(moDatabase) Then
                Return (True)
            Else
                ' No status code is set here; EditEvntInf sets scEditEvntInfFailed.
                mstrStatusDetails = "DeleteEvntCmt: DBLIB Error"
            End If

        Catch err As Exception
            mstrStatusDetails = "DeleteEvntCmt: Unexpected Error:" & err.Message
        Finally
            ' Finally runs on every exit, including the early Return statements, so the object is
            ' released each time.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(moEvntCmt) : moEvntCmt = Nothing
        End Try

        Return False
    End Function

    ' Returns the Evnt class whose values were set to directly match the requested event
    Private Function FindEvntInf(ByVal EventInformation As BelviMex.IDEF.Toolkit.ProcessEvent.EventInformation) As quameTo.EvntInf
        ' When the input has an Id, the returned object just carries that Id as Evnt and no Find
        ' runs, so Save goes straight to compare or edit under that number. Without an Id, it
        ' searches for equal type, event time, subgroup time and the part, process and test keys
        ' resolved by BuildEvntInf. Exceptions are ignored and the object is returned as it
        ' stands; Save releases it.
        Dim oEvntInf As New quameTo.EvntInf

        Try
            If EventInformation.Id <> Nothing Then
                oEvntInf.Evnt = EventInformation.Id
                oEvntInf.EvntFlag = quameTo.SQLFlagConstants.WhereEqual

            Else
                oEvntInf.Typ = CInt(EventInformation.Type)
                oEvntInf.TypFlag = quameTo.SQLFlagConstants.WhereEqual

                ' The raw input time is used here, not the buffer's Evtm, so an input with no
                ' time, which BuildEvntInf replaced with now, is searched with its own value.
                oEvntInf.Evtm = EventInformation.TimeUTC
                oEvntInf.EvtmFlag = quameTo.SQLFlagConstants.WhereEqual

                oEvntInf.Part = moEvntInf.Part
                oEvntInf.PartFlag = quameTo.SQLFlagConstants.WhereEqual

                oEvntInf.Prcs = moEvntInf.Prcs
                oEvntInf.PrcsFlag = quameTo.SQLFlagConstants.WhereEqual

                oEvntInf.Test = moEvntInf.Test
                oEvntInf.TestFlag = quameTo.SQLFlagConstants.WhereEqual

                oEvntInf.Sgtm = EventInformation.SubgroupTimeUTC
                oEvntInf.SgtmFlag = quameTo.SQLFlagConstants.WhereEqual

                ' The Object from the Database property is cast back to quameTo.Database for Find.
                oEvntInf.Find(CType(Database, quameTo.Database), 0)
            End If
        Catch err As Exception
            '' do nothing
        End Try

        Return oEvntInf
    End Function
#End Region
End Class
End Namespace
