' Reads one event record by event number from a COM database and turns it into an EventInformation
' object with its notes. The caller sets Database first. Read(Integer) checks the connection,
' finds the EvntInf record and hands it to the private Read overload, which resolves the linked
' ids through DatabaseSupport lookups. Failures are kept in StatusCode, and StatusDescription
' turns them into text. A later success does not reset StatusCode to scNone.
Imports BelviMex.Interop.quameTo
Imports BelviMex.IDEF.Toolkit.ProcessEvent

Namespace ProFicient.PF4Support.ProcessEvent
    Public Class Reader
#Region "Enum StatusCodes"
        ''' <summary>
        ''' Only ValidateDatabase and the private Read assign these values. scNone is the starting
        ''' value.
        ''' </summary>
        Public Enum StatusCodes
            scNone = 0
            scNoDatabase = 1
            scNoConnection = 2
            scLostConnection = 3
            scInvalidSmplReqObject = 4
        End Enum
#End Region


        ' Public Fields
        Public IncludeID As Boolean = False

        ' Private Fields
        Private menumStatusCode As StatusCodes = StatusCodes.scNone
        ''' <summary>
        ''' This is set through the Database property. Nothing checks it until Read calls
        ''' ValidateDatabase.
        ''' </summary>
        Private moDatabase As Interop.quameTo.Database
        ''' <summary>
        ''' It starts as an empty instance and is only ever replaced by another instance, so
        ''' EventInformation never returns Nothing.
        ''' </summary>
        Private moIDEF As EventInformation = New EventInformation

        ' Public Properties
        Public ReadOnly Property EventInformation As EventInformation
            Get
                Return moIDEF
            End Get
        End Property
        Public ReadOnly Property StatusCode As StatusCodes
            Get
                Return menumStatusCode
            End Get
        End Property
        Public ReadOnly Property StatusDescription As String
            Get
                Dim sSource As String = ""

                Select Case menumStatusCode
                Case StatusCodes.scNone
                    Return "No Error Encountered" & sSource
                Case StatusCodes.scNoDatabase
                    Return "Invalid Database Object" & sSource
                Case StatusCodes.scNoConnection
                    Return "No Database Connection" & sSource
                Case StatusCodes.scLostConnection
                    Return "Lost Database Connection" & sSource
                Case StatusCodes.scInvalidSmplReqObject
                    Return "Invalid Event Request Object" & sSource
                Case Else
                    ' This shows the raw number of a value outside the enum, for example "Unknown
                    ' Error (7)".
                    Return "Unknown Error (" & CStr(menumStatusCode) & ")"
                End Select
            End Get
        End Property


        ' Public Methods
        Public Function Read(ByVal Evnt As Integer) As Boolean
            ' On failure, ValidateDatabase has already set StatusCode, so the caller can read
            ' StatusDescription.
            If Not ValidateDatabase() Then Return False

            Dim ReturnVal As Boolean
            Dim oEvntInf As Interop.quameTo.EvntInf = New Interop.quameTo.EvntInf
            oEvntInf.Evnt = Evnt
            oEvntInf.EvntFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
            Try
                ' Find uses the WhereEqual flag on Evnt. If no record matches, ReturnVal stays
                ' False and StatusCode is left unchanged.
                If oEvntInf.Find(moDatabase, 0) Then
                    ReturnVal = Read(oEvntInf)
                End If
            Finally
                ' The Finally block releases the COM object even when Find or the conversion
                ' throws.
                System.Runtime.InteropServices.Marshal.ReleaseComObject(oEvntInf)
            End Try

            Return ReturnVal
        End Function


        ' Public Property Accessors
        Public Property Database() As Object

            Get
                Database = moDatabase
            End Get
            Set(ByVal vNewValue As Object)
                moDatabase = vNewValue
            End Set
        End Property


        ' Private Methods
        Private Function ValidateDatabase() As Boolean
            ' The checks run in order and stop at the first failure: a missing object, then not
            ' connected, then a failed CheckConnection.
            If moDatabase Is Nothing Then
                menumStatusCode = StatusCodes.scNoDatabase
                Return False
            ElseIf Not moDatabase.IsConnected Then
                menumStatusCode = StatusCodes.scNoConnection
                Return False
            ElseIf Not moDatabase.CheckConnection(False) Then
                menumStatusCode = StatusCodes.scLostConnection
                Return False
            End If
            Return True
        End Function
        ''' <summary>
        ''' This takes Object, so the call with an EvntInf resolves here. It builds a fresh
        ''' EventInformation and publishes it only at the end, so an exception partway through
        ''' leaves the previous result in place.
        ''' </summary>
        Private Function Read(ByVal EvntInf As Object) As Boolean
            If TypeOf EvntInf IsNot Interop.quameTo.EvntInf Then
                menumStatusCode = StatusCodes.scInvalidSmplReqObject
                Return False
            End If

            Dim db As Interop.quameTo.EvntInf = CType(EvntInf, Interop.quameTo.EvntInf)
            Dim idef As EventInformation = New EventInformation

            ' The numeric event id is copied only when the caller opted in through IncludeID.
            If (IncludeID) Then
                idef.Id = db.Evnt
            End If

            'Event Properties
            idef.Type = db.Typ
            idef.Name = db.Name

            ' A zero id means no linked employee, so the lookup is skipped and Epid keeps its
            ' default.
            If db.Empl <> 0 Then
                idef.Epid = DatabaseSupport.FindEmplInf(moDatabase, db.Empl).Epid
            End If

            idef.TimeUTC = CType(db.Evtm, Date)

            'Parent Objects
            idef.Process = DatabaseSupport.FindPrcsDat(moDatabase, db.Prcs).Name
            ' Unlike Process above, Part and Test are looked up only when their ids are nonzero.
            If db.Part <> 0 Then
                idef.Part = DatabaseSupport.FindPartDat(moDatabase, db.Part).Name
            End If
            If db.Test <> 0 Then
                idef.Test = DatabaseSupport.FindTestDat(moDatabase, db.Test).Name
            End If

            ' Timestamps at or before 1/1/1970 count as unset and leave the field at its default.
            If db.Sgtm > #1/1/1970# Then
                idef.SubgroupTimeUTC = CType(db.Sgtm, Date)
            End If

            'Action Information (Audit)
            If db.Acc <> 0 Then
                ' The group name comes from a second lookup on the Acgp value of the found action
                ' record.
                With DatabaseSupport.FindAccDat(moDatabase, db.Acc)
                    idef.Acc.Item = .Name
                    idef.Acc.Group = DatabaseSupport.FindAccGrp(moDatabase, .Acgp).Name
                End With
            End If
            If db.Actm > #1/1/1970# Then
                idef.AccTimeUTC = CType(db.Actm, Date)
            End If
            If db.Acem <> 0 Then
                idef.AccEpid = DatabaseSupport.FindEmplInf(moDatabase, db.Acem).Epid
            End If

            If db.Cac <> 0 Then
                ' Cause data follows the same pattern as action data: item name, then group
                ' through Cagp.
                With DatabaseSupport.FindCacDat(moDatabase, db.Cac)
                    idef.Cac.Item = .Name
                    idef.Cac.Group = DatabaseSupport.FindCacGrp(moDatabase, .Cagp).Name
                End With
            End If
            If db.Catm > #1/1/1970# Then
                idef.CacTimeUTC = CType(db.Catm, Date)
            End If
            If db.Caem <> 0 Then
                idef.CacEpid = DatabaseSupport.FindEmplInf(moDatabase, db.Caem).Epid
            End If

            idef.Flag = db.Flag
            idef.User = DatabaseSupport.ResolveEpid(moDatabase, db.User, Nothing)
            idef.Crtm = CType(db.Crtm, Date)
            idef.Edtm = CType(db.Edtm, Date)

            'Read the event notes
            ReadEvntCmt(db.Evnt, idef)

            ' Only a fully built result replaces the stored EventInformation.
            moIDEF = idef

            Return True
        End Function
        Private Sub ReadEvntCmt(ByVal Evnt As Integer, ByVal EventInformation As EventInformation)

            Dim oEvntCmt As Interop.quameTo.EvntCmt = New Interop.quameTo.EvntCmt
            oEvntCmt.Buffer = 1000
            oEvntCmt.Evnt = Evnt
            oEvntCmt.EvntFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
            ' Find places the cursor on the first matching note. Do...Loop While adds the current
            ' record before calling NextRec, so the first match is kept, and the loop ends when
            ' NextRec returns False.
            If oEvntCmt.Find(moDatabase, 0) Then
                Do

                    Dim note As EventNote = New EventNote

                    note.Epid = oEvntCmt.Empl
                    note.Text = oEvntCmt.Note
                    note.TimeUTC = CType(oEvntCmt.Crtm, Date)
                    ' Notes are appended to the object passed in, which here is the new instance
                    ' not yet published.
                    EventInformation.Notes.Add(note)

                Loop While oEvntCmt.NextRec()
            End If

            ' The note cursor is released after the loop, or right away when Find matched nothing.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oEvntCmt)
        End Sub

    End Class
End Namespace
