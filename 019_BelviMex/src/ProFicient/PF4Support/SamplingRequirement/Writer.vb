' Saves a sampling requirement from the toolkit's Requirement model into a quameTo database
' through COM interop record buffers. Save checks the connection, then runs the Build functions,
' which turn each model collection into a member buffer and resolve the referenced parts,
' processes, tests, states, users, documents and workstations to numeric keys. It then looks up an
' existing requirement by name. With no match it adds the main record and its dependents. With a
' match that compares equal it returns the stored key untouched. Otherwise it deletes the old
' dependent rows, updates the main row and writes the rebuilt dependents. The status code and
' details fields carry the outcome through every step.
Imports BelviMex.Interop.quameTo
Imports BelviMex.IDEF.Toolkit.SamplingRequirement
Imports BelviMex.ProFicient.PF4Support

Namespace ProFicient.PF4Support.SamplingRequirement
''' <summary>
''' One Writer keeps the database and every record buffer in fields, so all the steps of Save share
''' state. Two saves running at once on one instance would overwrite each other's buffers. After a
''' save, StatusCode, StatusDescription and SmplReq describe only the most recent call.
''' </summary>
Public Class Writer

    ''' <summary>
    ''' Outcome of the last Save. Codes 1 to 30 are failures, set by the connection check, the Build
    ''' lookups or the add and edit paths. StatusDescription turns each code into text.
    ''' </summary>
    Public Enum StatusCodes
        scNone = 0
        scNoDatabase = 1
        scNoConnection = 2
        scLostConnection = 3
        scPartDatNotFound = 4
        scPartDatMissing = 5
        scPrcsDatNotFound = 6
        scPrcsDatMissing = 7
        scTestDatMissing = 8
        scTestDatNotFound = 9
        scEmplINfNotFound = 10
        scEmplInfMissing = 11
        scDescDatMissing = 12
        scDescriptorGroupMissing = 13
        scJobDatNotFound = 14
        scJobGrpNotFound = 15
        scPartLotNotFound = 16
        scPartSnNotFound = 17
        scShftDatNotFound = 18
        scShftGrpNotFound = 19
        scDescGrpNotFound = 20
        scDescDatNotFound = 21
        scPrcsStateDefNotFound = 22
        scPrcsStateDefMissing = 23
        scDocInfNotFound = 24
        scDocInfMissing = 25
        scWkstInfNotFound = 26
        scSmplReqMissing = 27
        scSmplReqNotFound = 28
        scAddSmplReqFailed = 29
        scEditSmplReqFailed = 30
        ''' <summary>
        ''' The last three codes mean success. With these Save returns the requirement's key, while
        ''' each failure path that returns from Save returns 0.
        ''' </summary>
        scAddSuccessful = 31
        scEditSuccesful = 32
        scNoChangeRequired = 33
    End Enum

    ''' <summary>
    ''' Database
    ''' </summary>
    Private moDatabase As BelviMex.Interop.quameTo.Database

    ''' <summary>
    ''' Sampling requirement
    ''' </summary>
    Private moSmplReq As New BelviMex.Interop.quameTo.SmplReq()

    ''' <summary>
    ''' Dependent-record buffers, one per child table. Each Build function clears its buffer and
    ''' appends one record per model item with AddRec. The matching Add function later copies the
    ''' parent key into each record and writes the whole buffer with AddBuffer. They are fields
    ''' because building and writing happen in separate calls made by Save.
    ''' </summary>
    Private moSmplReqPart As New BelviMex.Interop.quameTo.SmplReqPart()
    Private moSmplReqPrcs As New BelviMex.Interop.quameTo.SmplReqPrcs()
    Private moSmplReqTest As New BelviMex.Interop.quameTo.SmplReqTest()
    ''' <summary>
    ''' Test option records point at their test through Sreq_Test. Until AddSmplReqTestOpts maps it
    ''' to an Id read back from moSmplReqTest, this holds the test's 1-based build position.
    ''' </summary>
    Private moSmplReqTestopt As New BelviMex.Interop.quameTo.SmplReqTestopt()
    Private moSmplReqDesc As New BelviMex.Interop.quameTo.SmplReqDesc()
    Private moSmplReqState As New BelviMex.Interop.quameTo.SmplReqState()
    Private moSmplReqUsr As New BelviMex.Interop.quameTo.SmplReqUsr()
    Private moSmplReqOpt As New BelviMex.Interop.quameTo.SmplReqOpt()
    Private moSmplReqLOpt As New BelviMex.Interop.quameTo.SmplReqLopt()
    ''' <summary>
    ''' Conditional action rows. BuildSmplReqCoAct numbers them 0, 1, 2 and so on in Coac, in model
    ''' order.
    ''' </summary>
    Private moSmplReqCoAct As New BelviMex.Interop.quameTo.SmplReqCoact()
    ''' <summary>
    ''' This buffer and the ones after it hold child rows of conditional actions. Their Coac first
    ''' holds the 0-based position of the owning action. AddSmplReqCoact's helpers later replace it
    ''' with the Coac read back from moSmplReqCoAct.
    ''' </summary>
    Private moSmplReqActCmnt As New BelviMex.Interop.quameTo.SmplReqActCmnt()
    Private moSmplReqActDoc As New BelviMex.Interop.quameTo.SmplReqActDoc()
    Private moSmplReqActEvnt As New BelviMex.Interop.quameTo.SmplReqActEvnt()
    Private moSmplReqActMsg As New BelviMex.Interop.quameTo.SmplReqActMsg()
    Private moSmplReqActPs As New BelviMex.Interop.quameTo.SmplReqActPs()
    Private moSmplReqActSr As New BelviMex.Interop.quameTo.SmplReqActSr()
    Private moSmplReqCoPr As New BelviMex.Interop.quameTo.SmplReqCoPr()
    Private moSmplReqCoPs As New BelviMex.Interop.quameTo.SmplReqCoPs()
    Private moSmplReqCoPt As New BelviMex.Interop.quameTo.SmplReqCoPt()
    Private moSmplReqCoTs As New BelviMex.Interop.quameTo.SmplReqCoTs()
    Private moSmplReqCoVal As New BelviMex.Interop.quameTo.SmplReqCoVal()

    ''' <summary>
    ''' Status codes
    ''' </summary>
    Private menumStatusCode As StatusCodes
    ''' <summary>
    ''' Extra context that StatusDescription appends in parentheses. Save empties it first. A
    ''' failing step sets it to the offending RecID, an XML-like fragment or a message prefixed with
    ''' the method name, and success paths set it to the requirement key as text.
    ''' </summary>
    Private mstrStatusDetails As String = ""

#Region "Properties"

    ''' <summary>
    ''' Returns the code left by the most recent Save. Before any Save it is scNone, because the
    ''' enum field starts at its default value of 0.
    ''' </summary>
    Public ReadOnly Property StatusCode() As StatusCodes

        Get
            Return menumStatusCode
        End Get

    End Property

    ''' <summary>
    ''' Builds a readable message from the current code and appends the details when there are any.
    ''' </summary>
    Public ReadOnly Property StatusDescription() As String

        Get

            Dim strDetails As String

            strDetails = ""
            ' Length is used as a Boolean, so any nonzero length counts as present. Example: code
            ' scPartDatNotFound with details <Part><RecID>A1</RecID></Part> gives the part message
            ' followed by (<Part><RecID>A1</RecID></Part>).
            If mstrStatusDetails.Length Then
                strDetails = " (" & mstrStatusDetails & ")"
            End If

            Select Case menumStatusCode

                Case StatusCodes.scNone
                    Return "No Error Encountered" & strDetails

                Case StatusCodes.scNoDatabase
                    Return "Invalid Database Object" & strDetails

                Case StatusCodes.scNoConnection
                    Return "No Database Connection" & strDetails

                Case StatusCodes.scLostConnection
                    Return "Lost Database Connection" & strDetails

                Case StatusCodes.scPartDatNotFound
                    Return "Part not found" & strDetails

                Case StatusCodes.scPartDatMissing
                    Return "Part missing" & strDetails

                Case StatusCodes.scPrcsDatNotFound
                    Return "Process not found" & strDetails

                Case StatusCodes.scPrcsDatMissing
                    Return "Process missing" & strDetails

                Case StatusCodes.scEmplINfNotFound
                    Return "Employee not found" & strDetails

                Case StatusCodes.scEmplInfMissing
                    Return "Employee missing" & strDetails

                Case StatusCodes.scTestDatMissing
                    Return "Test missing" & strDetails

                Case StatusCodes.scTestDatNotFound
                    Return "Test not found" & strDetails

                Case StatusCodes.scDescDatMissing
                    Return "Descriptor missing" & strDetails

                Case StatusCodes.scDescriptorGroupMissing
                    Return "Descriptor Group missing" & strDetails

                Case StatusCodes.scJobGrpNotFound
                    Return "Job Group not found" & strDetails

                Case StatusCodes.scJobDatNotFound
                    Return "Job not found" & strDetails

                Case StatusCodes.scPartLotNotFound
                    Return "Lot not found" & strDetails

                Case StatusCodes.scPartSnNotFound
                    Return "Serial Number not found" & strDetails

                Case StatusCodes.scShftDatNotFound
                    Return "Shift  not found" & strDetails

                Case StatusCodes.scShftGrpNotFound
                    Return "Shift Group  not found" & strDetails

                Case StatusCodes.scDescGrpNotFound
                    Return "Descriptor Group not found" & strDetails

                Case StatusCodes.scDescDatNotFound
                    Return "Descriptor not found" & strDetails

                Case StatusCodes.scPrcsStateDefNotFound
                    Return "Process State Definition not found" & strDetails

                Case StatusCodes.scPrcsStateDefMissing
                    Return "Process State Definition missing" & strDetails

                Case StatusCodes.scDocInfNotFound
                    Return "Document Information not found" & strDetails

                Case StatusCodes.scDocInfMissing
                    Return "Document Information missing" & strDetails

                Case StatusCodes.scWkstInfNotFound
                    Return "Workstation not found" & strDetails

                Case StatusCodes.scSmplReqMissing
                    Return "Sampling Requirement missing" & strDetails

                Case StatusCodes.scSmplReqNotFound
                    Return "Sampling Requirement not found" & strDetails

                Case StatusCodes.scAddSmplReqFailed
                    Return "Error Adding Sampling Requirement" & strDetails

                Case StatusCodes.scEditSmplReqFailed
                    Return "Error Updating Sampling Requirement" & strDetails

                Case StatusCodes.scAddSuccessful
                    Return "Added succesfully" & strDetails

                Case StatusCodes.scEditSuccesful
                    Return "Edited successfully" & strDetails

                Case StatusCodes.scNoChangeRequired
                    Return "No change required" & strDetails

                Case Else
                    ' A value outside the enum lands here. CStr shows its number inside the
                    ' parentheses, and the details are not appended in this branch.
                    Return "Unknown Error (" & CStr(menumStatusCode) & ")"

            End Select

        End Get

    End Property

    ''' <summary>
    ''' Exposes the main requirement record as Object. After an add or edit its Sreq is the key Save
    ''' returned, and its fields hold whatever the last BuildSmplReq put in them.
    ''' </summary>
    Public ReadOnly Property SmplReq() As Object

        Get
            Return moSmplReq
        End Get

    End Property

    ''' <summary>
    ''' Typed as Object for late-bound callers. The setter converts the value implicitly into the
    ''' typed field. Nothing is checked here; a missing database is only reported when Save calls
    ''' ValidateDatabase.
    ''' </summary>
    Public Property Database() As Object

        Get
            Return moDatabase
        End Get

        Set(ByVal Value As Object)
            moDatabase = Value
        End Set

    End Property

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Writes Requirement and returns its database key, or 0 on failure, with StatusCode and
    ''' StatusDescription giving the reason. Save has no Try block of its own, so exceptions raised
    ''' in the Build functions or in the lookup below reach the caller. BuildSmplReqTest is the
    ''' exception, because it catches its own errors.
    ''' </summary>
    Public Function Save(ByVal Requirement As Requirement) As Integer

        Dim ExistingSReq As Integer

        ' Reset status
        menumStatusCode = StatusCodes.scNone
        mstrStatusDetails = ""

        ' Verify that the database connection is valid
        If Not ValidateDatabase() Then Return 0

        ' All buffers are built and all references resolved before the database is searched. So an
        ' unknown part, test or user fails the save even when the stored requirement would
        ' otherwise match. Because each failed Build returns at once, this order decides which
        ' failure is reported when several items are bad.
        If Not BuildSmplReq(Requirement) Then Return 0
        If Not BuildSmplReqPart(Requirement) Then Return 0
        If Not BuildSmplReqPrcs(Requirement) Then Return 0
        If Not BuildSmplReqDesc(Requirement) Then Return 0
        If Not BuildSmplReqTest(Requirement) Then Return 0
        If Not BuildSmplReqState(Requirement) Then Return 0
        If Not BuildSmplReqUser(Requirement) Then Return 0
        If Not BuildSmplReqOpt(Requirement) Then Return 0
        If Not BuildSmplReqLOpt(Requirement) Then Return 0
        If Not BuildSmplReqCoAct(Requirement) Then Return 0

        ' The existing requirement is found by Name. A Sreq of 0 on the returned record means no
        ' match. The COM object is released as soon as its key has been copied.
        Dim oExisting As BelviMex.Interop.quameTo.SmplReq = DatabaseSupport.FindSmplReq(moDatabase, Requirement.Name)
        ExistingSReq = oExisting.Sreq
        System.Runtime.InteropServices.Marshal.ReleaseComObject(oExisting)

        If ExistingSReq = 0 Then

            Return AddSmplReq()

        Else

            ' When the requirement is unchanged, the stored key is returned without any write and
            ' the status is scNoChangeRequired. Any difference, or a failed read, goes to
            ' EditSmplReq, which rewrites every dependent table rather than only the changed
            ' parts.
            If CompareRequirement(ExistingSReq, Requirement) Then
                Return ExistingSReq
            Else
                Return EditSmplReq(ExistingSReq)
            End If

        End If

    End Function

    ''' <summary>
    ''' Reads the stored requirement with a Reader on this writer's database and compares it with
    ''' the new one. Scalar strings use StrComp with CompareMethod.Text, so Abbr abc and ABC count
    ''' as equal. The counts of the nine collections compared later are checked first, so a change
    ''' in size exits before the item-by-item loops.
    ''' </summary>
    Private Function CompareRequirement(ByVal SReq As Integer, ByVal Requirement As IDEF.Toolkit.SamplingRequirement.Requirement) As Boolean

        Dim oReader As New Reader() With {.Database = moDatabase}
        ' If the read fails this returns False, which sends Save down the edit path.
        If Not oReader.Read(SReq) Then Return False

        If StrComp(oReader.Requirement.Abbr, Requirement.Abbr, CompareMethod.Text) <> 0 Then Return False
        If StrComp(oReader.Requirement.Application, Requirement.Application, CompareMethod.Text) <> 0 Then Return False
        If oReader.Requirement.ConditionalActions.Count <> Requirement.ConditionalActions.Count Then Return False
        If StrComp(oReader.Requirement.Configuration, Requirement.Configuration, CompareMethod.Text) <> 0 Then Return False
        If oReader.Requirement.Descriptors.Count <> Requirement.Descriptors.Count Then Return False
        If oReader.Requirement.Index <> Requirement.Index Then Return False
        ' Times and sample size are compared with <>, so any numeric difference at all counts as a
        ' change.
        If oReader.Requirement.InitialTime <> Requirement.InitialTime Then Return False
        If oReader.Requirement.MaximumTime <> Requirement.MaximumTime Then Return False
        If oReader.Requirement.MinimumTime <> Requirement.MinimumTime Then Return False
        If oReader.Requirement.Options.Count <> Requirement.Options.Count Then Return False
        If StrComp(oReader.Requirement.Owner, Requirement.Owner, CompareMethod.Text) <> 0 Then Return False
        If oReader.Requirement.Parts.Count <> Requirement.Parts.Count Then Return False
        If oReader.Requirement.Processes.Count <> Requirement.Processes.Count Then Return False
        If oReader.Requirement.ProcessStates.Count <> Requirement.ProcessStates.Count Then Return False
        If oReader.Requirement.Properties.Count <> Requirement.Properties.Count Then Return False
        If StrComp(oReader.Requirement.RecID, Requirement.RecID, CompareMethod.Text) <> 0 Then Return False
        If oReader.Requirement.SampleSize <> Requirement.SampleSize Then Return False
        If oReader.Requirement.TargetTime <> Requirement.TargetTime Then Return False
        If oReader.Requirement.Tests.Count <> Requirement.Tests.Count Then Return False
        If StrComp(oReader.Requirement.Text, Requirement.Text, CompareMethod.Text) <> 0 Then Return False
        If oReader.Requirement.Users.Count <> Requirement.Users.Count Then Return False

        ' Item checks. Each stored item must find a counterpart in the new collection under the
        ' rules of its Compare helper. Parts, processes and process states all go through
        ' CompareResourceItems.
        If Not CompareResourceItems(oReader.Requirement.Parts, Requirement.Parts) Then Return False
        If Not CompareResourceItems(oReader.Requirement.Processes, Requirement.Processes) Then Return False
        If Not CompareTests(oReader.Requirement.Tests, Requirement.Tests) Then Return False
        If Not CompareResourceItems(oReader.Requirement.ProcessStates, Requirement.ProcessStates) Then Return False
        If Not CompareDescriptorItems(oReader.Requirement.Descriptors, Requirement.Descriptors) Then Return False
        If Not CompareOptionItems(oReader.Requirement.Options, Requirement.Options) Then Return False
        If Not CompareProperties(oReader.Requirement.Properties, Requirement.Properties) Then Return False
        If Not CompareUsers(oReader.Requirement.Users, Requirement.Users) Then Return False
        If Not CompareConditionalActions(oReader.Requirement.ConditionalActions, Requirement.ConditionalActions) Then Return False

        ' Reached only when every check above passes. The key is stored as details, so for key 42
        ' StatusDescription ends in (42).
        menumStatusCode = StatusCodes.scNoChangeRequired
        mstrStatusDetails = SReq.ToString()

        Return True

    End Function

#End Region

#Region "Validation"

    ''' <summary>
    ''' Validate the database connection.
    ''' </summary>
    ''' <returns>True - connection valid
    ''' False - no connection</returns>
    Private Function ValidateDatabase() As Boolean

        ' Validate that we have a quameTo Object
        If moDatabase Is Nothing Then
            ' No database object was assigned through the Database property. The checks run in
            ' this order: missing object, not connected, then CheckConnection(False). Each failure
            ' sets its own code, leaves the details empty and returns False.
            menumStatusCode = StatusCodes.scNoDatabase
            Return False
        End If

        ' Check if there is a connection to the database
        If moDatabase.IsConnected = False Then
            menumStatusCode = StatusCodes.scNoConnection
            Return False

        Else

            ' Make sure the connection is valid
            If Not moDatabase.CheckConnection(False) Then
                'Verify lost connection
                menumStatusCode = StatusCodes.scLostConnection
                ' Reached when IsConnected is true but CheckConnection(False) fails, which is why
                ' the code here is scLostConnection rather than scNoConnection.
                Return False

            End If

        End If

        ' Connection valid
        Return True

    End Function

#End Region

#Region "Build Object Functions"

    ''' <summary>
    ''' Build SmplReq object.
    ''' </summary>
    Private Function BuildSmplReq(ByVal SamplingRequirement As Requirement) As Boolean

        ' Clear empties the reused main record, so no value or flag survives from an earlier Save
        ' on this Writer. Each value copied below is paired with the UpdateField flag for its
        ' column.
        moSmplReq.Clear()

        moSmplReq.Abbr = SamplingRequirement.Abbr
        moSmplReq.AbbrFlag = SQLFlagConstants.UpdateField

        moSmplReq.App = SamplingRequirement.Application
        moSmplReq.AppFlag = SQLFlagConstants.UpdateField

        moSmplReq.Cfg = SamplingRequirement.Configuration
        moSmplReq.CfgFlag = SQLFlagConstants.UpdateField

        moSmplReq.Name = SamplingRequirement.Name
        moSmplReq.NameFlag = SQLFlagConstants.UpdateField

        moSmplReq.Text = SamplingRequirement.Text
        moSmplReq.TextFlag = SQLFlagConstants.UpdateField

        moSmplReq.Ndx = SamplingRequirement.Index
        moSmplReq.NdxFlag = SQLFlagConstants.UpdateField

        ' Crtm defaults to the current UTC time but is given no flag. Unless the model supplies a
        ' later creation time, the creation column stays unflagged. Edtm is always flagged, with
        ' the current UTC time as its default value.
        moSmplReq.Crtm = Now.ToUniversalTime()

        moSmplReq.Edtm = Now.ToUniversalTime()
        moSmplReq.EdtmFlag = SQLFlagConstants.UpdateField

        ' A model time that is not later than the fixed cutoff date in this code counts as unset.
        ' So a default DateTime in the model keeps the defaults above. An explicit Edtm below
        ' replaces only the value, because its flag is already set.
        If SamplingRequirement.Crtm > #1/1/1970# Then
            moSmplReq.Crtm = SamplingRequirement.Crtm
            moSmplReq.CrtmFlag = SQLFlagConstants.UpdateField
        End If

        If SamplingRequirement.Edtm > #1/1/1970# Then
            moSmplReq.Edtm = SamplingRequirement.Edtm
        End If

        ' User is optional. Only a positive key from FindAddEmplBuffer sets the flag, so a result
        ' of 0 leaves the user column unflagged and does not fail the save.
        If SamplingRequirement.User.Length > 0 Then

            moSmplReq.User = DatabaseSupport.FindAddEmplBuffer(moDatabase, SamplingRequirement.User, Nothing)
            If moSmplReq.User > 0 Then
                moSmplReq.UserFlag = SQLFlagConstants.UpdateField
            End If

        End If

        Dim oOwnerInf As BelviMex.Interop.quameTo.EmplInf

        ' Unlike User, a non-empty Owner must resolve. If it gives Empl 0 the build fails with
        ' scEmplINfNotFound and details Owner=name. The flag is set before that check. An empty
        ' Owner sets Owner to 0 without a flag.
        If Not SamplingRequirement.Owner.Length = 0 Then

            oOwnerInf = DatabaseSupport.FindEmplInf(moDatabase, SamplingRequirement.Owner)

            moSmplReq.Owner = oOwnerInf.Empl
            moSmplReq.OwnerFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField

            System.Runtime.InteropServices.Marshal.ReleaseComObject(oOwnerInf)

            If moSmplReq.Owner = 0 Then
                mstrStatusDetails = "Owner=" & SamplingRequirement.Owner
                menumStatusCode = StatusCodes.scEmplINfNotFound
                Return False
            End If

        Else
            moSmplReq.Owner = 0
        End If

        ' The sampling settings are copied as given, with no range or ordering checks between the
        ' minimum, maximum, target and initial times.
        moSmplReq.Smpl_Init = SamplingRequirement.InitialTime
        moSmplReq.Smpl_InitFlag = SQLFlagConstants.UpdateField

        moSmplReq.Smpl_Max = SamplingRequirement.MaximumTime
        moSmplReq.Smpl_MaxFlag = SQLFlagConstants.UpdateField

        moSmplReq.Smpl_Min = SamplingRequirement.MinimumTime
        moSmplReq.Smpl_MinFlag = SQLFlagConstants.UpdateField

        moSmplReq.Smpl_Size = SamplingRequirement.SampleSize
        moSmplReq.Smpl_SizeFlag = SQLFlagConstants.UpdateField

        moSmplReq.Smpl_Tar = SamplingRequirement.TargetTime
        moSmplReq.Smpl_TarFlag = SQLFlagConstants.UpdateField

        Return True

    End Function

    ''' <summary>
    ''' Resolves each part RecID to its Part key and appends one SmplReqPart record per item. A
    ''' single work record is cleared and refilled for each item before it is passed to AddRec, and
    ''' it is released when the loop ends.
    ''' </summary>
    Private Function BuildSmplReqPart(ByVal SamplingRequirement As Requirement) As Boolean

        Dim oPartDat As New BelviMex.Interop.quameTo.SmplReqPart()

        moSmplReqPart.Clear()

        For Each ResourceItem As Requirement.ResourceItem In SamplingRequirement.Parts

            oPartDat.Clear()

            ' Length is used as a Boolean. An empty RecID fails with scPartDatMissing and ??? in
            ' the details. An unknown RecID fails with scPartDatNotFound and the RecID substituted
            ' for x in the XML-like fragment.
            If ResourceItem.RecID.Length Then

                oPartDat.Part = DatabaseSupport.FindPartDat(moDatabase, ResourceItem.RecID).Part
                If oPartDat.Part = 0 Then
                    mstrStatusDetails = Replace("<Part><RecID>x</RecID></Part>", "x", ResourceItem.RecID)
                    menumStatusCode = StatusCodes.scPartDatNotFound
                    Return False
                End If

                moSmplReqPart.AddRec(oPartDat)

            Else

                menumStatusCode = StatusCodes.scPartDatMissing
                mstrStatusDetails = "<Part><RecID>???</RecID></Part>"
                System.Runtime.InteropServices.Marshal.ReleaseComObject(oPartDat)
                Return False

            End If

        Next

        ' An empty Parts collection still succeeds, and the empty buffer makes AddSmplReqPart
        ' write nothing.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(oPartDat)
        Return True

    End Function

    ''' <summary>
    ''' Follows the BuildSmplReqPart pattern for processes. Each process RecID must be present
    ''' (otherwise scPrcsDatMissing) and must resolve to a nonzero Prcs key (otherwise
    ''' scPrcsDatNotFound, with the RecID in a Process fragment).
    ''' </summary>
    Private Function BuildSmplReqPrcs(ByVal SamplingRequirement As Requirement) As Boolean

        Dim oPrcsDat As New BelviMex.Interop.quameTo.SmplReqPrcs()

        moSmplReqPrcs.Clear()

        For Each ResourceItem As Requirement.ResourceItem In SamplingRequirement.Processes

            oPrcsDat.Clear()

            If ResourceItem.RecID.Length Then

                oPrcsDat.Prcs = DatabaseSupport.FindPrcsDat(moDatabase, ResourceItem.RecID).Prcs
                If oPrcsDat.Prcs = 0 Then
                    menumStatusCode = StatusCodes.scPrcsDatNotFound
                    mstrStatusDetails = Replace("<Process><RecID>x</RecID></Process>", "x", ResourceItem.RecID)
                    Return False
                End If

                moSmplReqPrcs.AddRec(oPrcsDat)

            Else

                menumStatusCode = StatusCodes.scPrcsDatMissing
                mstrStatusDetails = "<Process><RecID>???</RecID></Process>"
                System.Runtime.InteropServices.Marshal.ReleaseComObject(oPrcsDat)
                Return False

            End If

        Next

        System.Runtime.InteropServices.Marshal.ReleaseComObject(oPrcsDat)
        Return True

    End Function

    ''' <summary>
    ''' Builds the test records and, for each test, its option records. Tests get a local Id
    ''' counting from 1 in model order, and each option's Sreq_Test holds that Id. That is how
    ''' AddSmplReqTestOpts later links options to the stored tests. Example: with two tests, the
    ''' options of the second test carry Sreq_Test 2.
    ''' </summary>
    Private Function BuildSmplReqTest(ByVal SamplingRequirement As Requirement) As Boolean

        Dim oTestDat As New BelviMex.Interop.quameTo.SmplReqTest()
        Dim oTestOpt As New BelviMex.Interop.quameTo.SmplReqTestopt()
        Try

            moSmplReqTest.Clear()
            moSmplReqTestopt.Clear()
            Dim iID = 0
            For Each ResourceItem As Requirement.TestItem In SamplingRequirement.Tests

                ' Re-initialize object 
                oTestDat.Clear()

                ' Assign the Test value, It is MANDATORY
                iID += 1
                ' Tndx keeps the model's own index for the test. Id is the running counter that
                ' the options refer to.
                oTestDat.Id = iID
                oTestDat.Tndx = ResourceItem.Index

                ' Identify the Test object
                If ResourceItem.RecID.Length Then

                    ' Attempt to obtain the Test object by Test Record Identifier
                    oTestDat.Test = DatabaseSupport.FindTestDat(moDatabase, ResourceItem.RecID).Test

                    ' Check if we found it
                    If oTestDat.Test = 0 Then
                        mstrStatusDetails = Replace("<Test><RecID>x</RecID></Test>", "x", ResourceItem.RecID)
                        menumStatusCode = StatusCodes.scTestDatNotFound
                        Return False
                    End If

                Else
                    menumStatusCode = StatusCodes.scTestDatMissing
                    mstrStatusDetails = "<Test><RecID>???</RecID></Test>"
                    Return False
                End If

                ' Each test that reaches AddRec below gets the next consecutive Id, so the test
                ' with Id n sits at position n-1 of moSmplReqTest. AddSmplReqTestOpts depends on
                ' that. The options are appended before their test, and their order in
                ' moSmplReqTestopt follows tests, then properties.
                For Each PropertyItem As Requirement.PropertyItem In ResourceItem.Properties
                    ' Re-initialize object 
                    oTestOpt.Clear()

                    oTestOpt.Sreq_Test = oTestDat.Id
                    oTestOpt.Lstr = PropertyItem.Text
                    oTestOpt.Ndx = PropertyItem.Index
                    oTestOpt.Typ = PropertyItem.Type

                    'Add record to test Row
                    moSmplReqTestopt.AddRec(oTestOpt)
                Next

                moSmplReqTest.AddRec(oTestDat)
            Next

            Return True
        Catch ex As Exception
            ' Any exception while building is reported with scTestDatNotFound and the exception
            ' text. The Finally block releases both work records on every exit, including the
            ' early Returns inside the loop.
            menumStatusCode = StatusCodes.scTestDatNotFound
            mstrStatusDetails = ex.Message
            Return False

        Finally
            ' Release objects
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oTestDat)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oTestOpt)

        End Try

    End Function

    ''' <summary>
    ''' Builds descriptor records and resolves Group and Item keys by descriptor type. Unlike the
    ''' other Build functions, the status code itself is the failure signal. Status is reset to
    ''' scNone, each case sets a code when a lookup gives 0, and the check after the Select returns
    ''' False when any code is set.
    ''' </summary>
    Private Function BuildSmplReqDesc(ByVal SamplingRequirements As Requirement) As Boolean

        Dim oSmplReqDesc As New BelviMex.Interop.quameTo.SmplReqDesc()

        Try

            ' Clear the buffer
            moSmplReqDesc.Clear()
            menumStatusCode = StatusCodes.scNone
            mstrStatusDetails = ""

            For Each DescriptorItem As Requirement.DescriptorItem In SamplingRequirements.Descriptors

                oSmplReqDesc.Typ = DescriptorItem.Type
                oSmplReqDesc.Dndx = DescriptorItem.Index
                ' IIf turns the model's Boolean Locked and Required into 1 or 0 for the record.
                oSmplReqDesc.Locked = IIf(DescriptorItem.Locked, 1, 0)
                oSmplReqDesc.Required = IIf(DescriptorItem.Required, 1, 0)

                ' Details are filled before the lookups, so a failure leaves the type number,
                ' group and RecID of the offending descriptor. A fully successful build clears
                ' them again at the end.
                mstrStatusDetails = "<Descriptors><Descriptor><Type>%t</Type><Group>%g</Group><RecID>%i</RecID></Descriptor></Descriptors>"
                mstrStatusDetails = Replace(mstrStatusDetails, "%t", CInt(DescriptorItem.Type))
                mstrStatusDetails = Replace(mstrStatusDetails, "%i", DescriptorItem.RecID)
                mstrStatusDetails = Replace(mstrStatusDetails, "%g", DescriptorItem.Group)

                ' Find the database records from the group
                Select Case DescriptorItem.Type

                    ' Lot: Group is a part RecID resolved to its Part key. The lot RecID, when
                    ' given, is then resolved within that part. A lot descriptor with no RecID
                    ' keeps only the part as Group.
                    Case Requirement.DescriptorTypes.Lot
                        ' Lookup the part number from the database.
                        Dim oPartDat As BelviMex.Interop.quameTo.PartDat = DatabaseSupport.FindPartDat(moDatabase, DescriptorItem.Group)
                        oSmplReqDesc.Group = oPartDat.Part
                        System.Runtime.InteropServices.Marshal.ReleaseComObject(oPartDat)

                        If oSmplReqDesc.Group = 0 Then

                            menumStatusCode = StatusCodes.scPartDatNotFound

                        Else

                            ' The lot lookup is skipped when Group did not resolve, so only
                            ' scPartDatNotFound is reported in that case.
                            If DescriptorItem.RecID.Length Then

                                Dim oPartLot As BelviMex.Interop.quameTo.PartLot = DatabaseSupport.FindPartLot(moDatabase, DescriptorItem.RecID, oSmplReqDesc.Group)
                                oSmplReqDesc.Item = oPartLot.Lot
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(oPartLot)

                                If oSmplReqDesc.Item = 0 Then
                                    menumStatusCode = StatusCodes.scPartLotNotFound
                                End If

                            End If

                        End If

                    ' Job: with a RecID, both the job key and its job group come from the job
                    ' record. Without one, the Group string is looked up with FindJobGrp and Item
                    ' is not set. The keys are copied even after a miss, but the status check
                    ' after the Select still fails the build.
                    Case Requirement.DescriptorTypes.Job

                        ' Check if we have the Record Identifier
                        If DescriptorItem.RecID.Length Then

                            Dim oJobDat As BelviMex.Interop.quameTo.JobDat = DatabaseSupport.FindJobDat(moDatabase, DescriptorItem.RecID)
                            If oJobDat.Job = 0 Then
                                menumStatusCode = StatusCodes.scJobDatNotFound
                            End If
                            oSmplReqDesc.Item = oJobDat.Job
                            oSmplReqDesc.Group = oJobDat.Jbgp
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(oJobDat)

                        Else

                            ' Use the group identifier
                            Dim oJobGrp As BelviMex.Interop.quameTo.JobGrp = DatabaseSupport.FindJobGrp(moDatabase, DescriptorItem.Group)
                            oSmplReqDesc.Group = oJobGrp.Jbgp
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(oJobGrp)

                            If oSmplReqDesc.Group = 0 Then
                                menumStatusCode = StatusCodes.scJobGrpNotFound
                            End If

                        End If

                    ' Process descriptors do no lookups in this Select, so they never set a
                    ' failure code here.
                    Case Requirement.DescriptorTypes.Process

                    ' Serial number: the part group is optional, but when given it must resolve.
                    ' Exit Select then skips the serial lookup, and the check after the Select
                    ' reports the part failure. The serial lookup uses the Group value the record
                    ' holds at that point.
                    Case Requirement.DescriptorTypes.SerialNumber

                        ' Find the part number, based on the group specified.
                        If DescriptorItem.Group.Length Then
                            Dim oSerialPartDat As BelviMex.Interop.quameTo.PartDat = DatabaseSupport.FindPartDat(moDatabase, DescriptorItem.Group)
                            oSmplReqDesc.Group = oSerialPartDat.Part
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSerialPartDat)
                            If oSmplReqDesc.Group = 0 Then
                                menumStatusCode = StatusCodes.scPartDatNotFound
                                Exit Select
                            End If
                        End If

                        ' Find the Serial number
                        If DescriptorItem.RecID.Length Then
                            Dim oPartSn As BelviMex.Interop.quameTo.PartSn = DatabaseSupport.FindPartSN(moDatabase, DescriptorItem.RecID, oSmplReqDesc.Group)
                            oSmplReqDesc.Item = oPartSn.Sn
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(oPartSn)
                            If oSmplReqDesc.Item = 0 Then
                                menumStatusCode = StatusCodes.scPartLotNotFound
                            End If
                        End If

                    ' Shift works like Job: with a RecID the shift record supplies both keys, and
                    ' without one the group is looked up with FindShftGrp.
                    Case Requirement.DescriptorTypes.Shift

                        ' Check if we have the Record Identifier
                        If DescriptorItem.RecID.Length Then

                            Dim oShftDat As BelviMex.Interop.quameTo.ShftDat = DatabaseSupport.FindShftDat(moDatabase, DescriptorItem.RecID)
                            If oShftDat.Shft = 0 Then
                                menumStatusCode = StatusCodes.scShftDatNotFound
                            End If
                            oSmplReqDesc.Item = oShftDat.Shft
                            oSmplReqDesc.Group = oShftDat.Shgp
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(oShftDat)

                        Else

                            Dim oShftGrp As BelviMex.Interop.quameTo.ShftGrp = DatabaseSupport.FindShftGrp(moDatabase, DescriptorItem.Group)
                            oSmplReqDesc.Group = oShftGrp.Shgp
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(oShftGrp)

                            If oSmplReqDesc.Group = 0 Then
                                menumStatusCode = StatusCodes.scShftGrpNotFound
                            End If

                        End If

                    ' User defined: the descriptor group must resolve first. The descriptor RecID,
                    ' when given, is then looked up inside that group, and a zero result sets
                    ' scDescDatNotFound.
                    Case Requirement.DescriptorTypes.UserDefined

                        ' Find user defined group first
                        Dim oDescGrp As BelviMex.Interop.quameTo.DescGrp = DatabaseSupport.FindDescGrp(moDatabase, DescriptorItem.Group)
                        oSmplReqDesc.Group = oDescGrp.Dsgp
                        System.Runtime.InteropServices.Marshal.ReleaseComObject(oDescGrp)

                        If oSmplReqDesc.Group = 0 Then
                            menumStatusCode = StatusCodes.scDescGrpNotFound
                        Else
                            ' Find User Defined Descriptor
                            If DescriptorItem.RecID.Length Then
                                Dim oDescDat As BelviMex.Interop.quameTo.DescDat = DatabaseSupport.FindDescDat(moDatabase, DescriptorItem.RecID, oSmplReqDesc.Group)

                                oSmplReqDesc.Item = oDescDat.Desc
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(oDescDat)

                                If oSmplReqDesc.Item = 0 Then
                                    menumStatusCode = StatusCodes.scDescDatNotFound
                                End If

                            End If

                        End If
                End Select

                ' Determine if we found the information key.
                If Not menumStatusCode = StatusCodes.scNone Then
                    ' Not found
                    Return False
                Else
                    ' Found
                    moSmplReqDesc.AddRec(oSmplReqDesc)
                End If

            Next

            ' Clearing the details here keeps the last descriptor's context out of
            ' StatusDescription after a successful build. The Catch rethrows, so lookup exceptions
            ' leave Save uncaught, while Finally still releases the work record.
            mstrStatusDetails = ""
            Return True

        Catch ex As Exception
            Throw ex
        Finally
            ' Release memory for objects that were used.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqDesc)

        End Try

    End Function

    ''' <summary>
    ''' Resolves each process state RecID to its State key and appends one record per item. Both
    ''' failure paths put the bare RecID into the details rather than an XML fragment, so for the
    ''' missing case the details are empty.
    ''' </summary>
    Private Function BuildSmplReqState(ByVal SamplingRequirement As Requirement) As Boolean

        Dim oSmplReqState As New BelviMex.Interop.quameTo.SmplReqState()
        Dim oPrcsStateDef As BelviMex.Interop.quameTo.PrcsStateDef

        Try

            ' Clear the buffer
            moSmplReqState.Clear()

            ' Build the array of linkages to the ProcessStateSamplingRequirement table
            For Each ResourceItem As Requirement.ResourceItem In SamplingRequirement.ProcessStates

                ' Re-initialize object 
                oSmplReqState.Clear()

                If ResourceItem.RecID.Length Then

                    ' Attempt to obtain the Process State Definition object by Record Identifier
                    oPrcsStateDef = DatabaseSupport.FindPrcsStateDef(moDatabase, ResourceItem.RecID)
                    oSmplReqState.State = oPrcsStateDef.State
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(oPrcsStateDef)

                    ' Check if we found it
                    If oSmplReqState.State = 0 Then
                        mstrStatusDetails = ResourceItem.RecID
                        menumStatusCode = StatusCodes.scPrcsStateDefNotFound
                        Return False
                    End If

                    ' Add record to SmplReqState table
                    moSmplReqState.AddRec(oSmplReqState)

                Else

                    menumStatusCode = StatusCodes.scPrcsStateDefMissing
                    mstrStatusDetails = ResourceItem.RecID
                    Return False

                End If

            Next

            Return True

        Catch ex As Exception
            Throw ex

        Finally

            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqState)

        End Try

    End Function

    ''' <summary>
    ''' Links users by Epid. An empty Epid fails with scEmplInfMissing and &lt;User&gt; as details.
    ''' An Epid whose lookup gives Empl 0 fails with scEmplINfNotFound and User=Epid. Exceptions are
    ''' rethrown, and Finally releases the work record.
    ''' </summary>
    Private Function BuildSmplReqUser(ByVal SamplingRequirement As Requirement) As Boolean

        Dim oSmplReqUsr As New BelviMex.Interop.quameTo.SmplReqUsr()

        Dim oUserInf As BelviMex.Interop.quameTo.EmplInf

        Try

            ' Clear the buffer
            moSmplReqUsr.Clear()

            ' Build the array of linkages to the SmplReqUsr table
            For Each UserItem As Requirement.UserItem In SamplingRequirement.Users

                ' Re-initialize object
                oSmplReqUsr.Clear()

                ' Identify the UserInf object
                If UserItem.Epid.Length Then

                    ' Attempt to obtain the UserInf object by user's Record Identifier
                    oUserInf = DatabaseSupport.FindEmplInf(moDatabase, UserItem.Epid)

                    ' Check if we found it
                    oSmplReqUsr.Empl = oUserInf.Empl

                    System.Runtime.InteropServices.Marshal.ReleaseComObject(oUserInf)

                    If oSmplReqUsr.Empl = 0 Then
                        menumStatusCode = StatusCodes.scEmplINfNotFound
                        mstrStatusDetails = "User=" & UserItem.Epid
                        Return False
                    End If

                    ' Opt is copied only after the key is confirmed, so a failed user never
                    ' reaches AddRec.
                    oSmplReqUsr.Opt = UserItem.Opt
                    ' Add record to SmplReqUsr table
                    moSmplReqUsr.AddRec(oSmplReqUsr)
                Else
                    menumStatusCode = StatusCodes.scEmplInfMissing
                    mstrStatusDetails = "<User>"
                    Return False
                End If

            Next

            Return True

        Catch ex As Exception
            Throw ex

        Finally

            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqUsr)

        End Try
    End Function

    ''' <summary>
    ''' Copies each property's Text, Index and Type into an option record. No lookups are made, and
    ''' the function has no path that returns False.
    ''' </summary>
    Private Function BuildSmplReqOpt(ByVal SamplingRequirement As Requirement) As Boolean

        Dim oSmplReqOpt As New BelviMex.Interop.quameTo.SmplReqOpt()

        ' Clear the buffer
        moSmplReqOpt.Clear()

        ' Build the array of linkages to the SmplReqOpt table
        For Each PropertyItem As Requirement.PropertyItem In SamplingRequirement.Properties

            ' Re-initialize object
            oSmplReqOpt.Clear()

            oSmplReqOpt.Lstr = PropertyItem.Text

            oSmplReqOpt.Ndx = PropertyItem.Index
            oSmplReqOpt.Typ = PropertyItem.Type

            ' Add record to SmplReqOpt table
            moSmplReqOpt.AddRec(oSmplReqOpt)

        Next

        System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqOpt)
        Return True

    End Function

    ''' <summary>
    ''' Each option's Type goes to Typ and its Index goes to the Opt column. No lookups are made,
    ''' and the function has no path that returns False.
    ''' </summary>
    Private Function BuildSmplReqLOpt(ByVal SamplingRequirement As Requirement) As Boolean

        Dim oSmplReqLOpt As New BelviMex.Interop.quameTo.SmplReqLopt()

        ' Clear the buffer
        moSmplReqLOpt.Clear()

        ' Build the array of linkages to the SmplReqLopt table
        For Each OptionItem As Requirement.OptionItem In SamplingRequirement.Options

            ' Re-initialize object
            oSmplReqLOpt.Clear()

            oSmplReqLOpt.Typ = OptionItem.Type
            oSmplReqLOpt.Opt = OptionItem.Index
            ' Add record to SmplReqLopt table
            moSmplReqLOpt.AddRec(oSmplReqLOpt)

        Next

        System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqLOpt)

        Return True

    End Function

    ''' <summary>
    ''' Clears the conditional action buffer and all eleven child buffers together. It then appends
    ''' one action record per model item, with Coac set to the item's 0-based position, and calls
    ''' each child builder with that position. The children store the position in their own Coac,
    ''' which AddSmplReqCoact later replaces with the stored action's Coac. Example: records built
    ''' for the third action all carry Coac 2.
    ''' </summary>
    Private Function BuildSmplReqCoAct(ByVal SamplingRequirements As Requirement) As Boolean

        Dim oSmplReqCoAct As New BelviMex.Interop.quameTo.SmplReqCoact()

        Try

            ' Build the array of linkages to the SmplReqCoact table
            Dim CoacCount As Integer = 0
            ' The child buffers are cleared here rather than in their builders because each
            ' builder runs once per action and appends to the same shared buffer.
            moSmplReqCoAct.Clear()
            moSmplReqActCmnt.Clear()
            moSmplReqActDoc.Clear()
            moSmplReqActMsg.Clear()
            moSmplReqActEvnt.Clear()
            moSmplReqActPs.Clear()
            moSmplReqActSr.Clear()
            moSmplReqCoPr.Clear()
            moSmplReqCoPs.Clear()
            moSmplReqCoPt.Clear()
            moSmplReqCoTs.Clear()
            moSmplReqCoVal.Clear()

            For Each ConditionalAction As Requirement.ConditionalActionItem In SamplingRequirements.ConditionalActions

                ' Re-initialize object
                oSmplReqCoAct.Clear()
                oSmplReqCoAct.Coac = CoacCount
                oSmplReqCoAct.Ndx = ConditionalAction.Index
                oSmplReqCoAct.Logic = ConditionalAction.Logic
                ' Add record to SmplReqCoact table
                moSmplReqCoAct.AddRec(oSmplReqCoAct)

                ' A failing child builder stops the whole build and keeps the status it set. The
                ' action record is already appended, but Save returns 0 before any buffer is
                ' written.
                If Not BuildSmplReqActCmnt(CoacCount, ConditionalAction) Then Return False
                If Not BuildSmplReqActDoc(CoacCount, ConditionalAction) Then Return False
                If Not BuildSmplReqActMsg(CoacCount, ConditionalAction) Then Return False
                If Not BuildSmplReqActEvnt(CoacCount, ConditionalAction) Then Return False
                If Not BuildSmplReqActPs(CoacCount, ConditionalAction) Then Return False
                If Not BuildSmplReqActSr(CoacCount, ConditionalAction) Then Return False
                If Not BuildSmplReqCoPr(CoacCount, ConditionalAction) Then Return False
                If Not BuildSmplReqCoPs(CoacCount, ConditionalAction) Then Return False
                If Not BuildSmplReqCoPt(CoacCount, ConditionalAction) Then Return False
                If Not BuildSmplReqCoTs(CoacCount, ConditionalAction) Then Return False
                If Not BuildSmplReqCoVal(CoacCount, ConditionalAction) Then Return False

                ' The counter is advanced only after all the children succeed, so the value passed
                ' to the children always equals this action's position in moSmplReqCoAct.
                CoacCount += 1

            Next

            Return True

        Catch ex As Exception

            Throw ex

        Finally

            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqCoAct)


        End Try

    End Function

    ''' <summary>
    ''' Appends one record per action comment, holding the action position, Index and Opt. Comments
    ''' need no lookups, and the function has no path that returns False.
    ''' </summary>
    Private Function BuildSmplReqActCmnt(ByVal Coac As Integer, ByVal ConditionalAction As Requirement.ConditionalActionItem) As Boolean

        Dim oSmplReqActCmnt As New BelviMex.Interop.quameTo.SmplReqActCmnt

        For Each actioncomment As Requirement.ConditionalActionItem.ActionCommentItem In ConditionalAction.ActionComments
            oSmplReqActCmnt.Clear()
            oSmplReqActCmnt.Coac = Coac
            oSmplReqActCmnt.Ndx = actioncomment.Index
            oSmplReqActCmnt.Opt = actioncomment.Opt
            ' Add record to SmplReqActCmnt table
            moSmplReqActCmnt.AddRec(oSmplReqActCmnt)
        Next

        System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqActCmnt)
        Return True
    End Function

    ''' <summary>
    ''' Resolves each action document and its optional workstation into one record per item. The
    ''' document is required. Exceptions are rethrown, and Finally releases the work record.
    ''' </summary>
    Private Function BuildSmplReqActDoc(ByVal Coac As Integer, ByVal ConditionalAction As Requirement.ConditionalActionItem) As Boolean

        Dim oSmplReqActDoc As New BelviMex.Interop.quameTo.SmplReqActDoc
        Dim oDocInf As BelviMex.Interop.quameTo.DocInf
        Dim oWksInf As BelviMex.Interop.quameTo.WkstInf

        Try
            For Each action As Requirement.ConditionalActionItem.ActionDocumentItem In ConditionalAction.ActionDocuments
                oSmplReqActDoc.Coac = Coac
                oSmplReqActDoc.Ndx = action.Index
                oSmplReqActDoc.Opt = action.Opt
                ' An empty document RecID fails with scDocInfMissing and leaves the details as
                ' they were.
                If action.Document.RecID.Length = 0 Then
                    menumStatusCode = StatusCodes.scDocInfMissing
                    Return False
                End If

                ' The lookup passes the Database property, which returns the same moDatabase field
                ' that the other lookups use.
                oDocInf = DatabaseSupport.FindDocInf(Database, action.Document.RecID)

                ' The DocInf Id becomes the Doc key. A value of 0 means not found, reported with
                ' the document RecID as details.
                oSmplReqActDoc.Doc = oDocInf.Id

                System.Runtime.InteropServices.Marshal.ReleaseComObject(oDocInf)

                If oSmplReqActDoc.Doc = 0 Then
                    menumStatusCode = StatusCodes.scDocInfNotFound
                    mstrStatusDetails = action.Document.RecID
                    Return False
                End If

                ' The workstation is optional. When named it must resolve, otherwise the build
                ' fails with scWkstInfNotFound and the workstation RecID as details.
                If action.Workstation.RecID.Length Then
                    oWksInf = DatabaseSupport.FindWkstInf(moDatabase, action.Workstation.RecID)

                    oSmplReqActDoc.Wkst = oWksInf.Wkst

                    System.Runtime.InteropServices.Marshal.ReleaseComObject(oWksInf)

                    If oSmplReqActDoc.Wkst = 0 Then
                        menumStatusCode = StatusCodes.scWkstInfNotFound
                        mstrStatusDetails = action.Workstation.RecID
                        Return False
                    End If
                End If

                moSmplReqActDoc.AddRec(oSmplReqActDoc)
            Next

            Return True

        Catch ex As Exception
            Throw ex

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqActDoc)

        End Try

    End Function

    ''' <summary>
    ''' Builds action message records. The message text is stored directly, and only the optional
    ''' workstation needs a lookup, with the same failure rule as for documents.
    ''' </summary>
    Private Function BuildSmplReqActMsg(ByVal Coac As Integer, ByVal ConditionalAction As Requirement.ConditionalActionItem) As Boolean

        Dim oSmplReqActMsg As New BelviMex.Interop.quameTo.SmplReqActMsg

        Try
            Dim oWksInf As BelviMex.Interop.quameTo.WkstInf
            For Each action As Requirement.ConditionalActionItem.ActionMessageItem In ConditionalAction.ActionMessages
                oSmplReqActMsg.Clear()
                oSmplReqActMsg.Coac = Coac
                oSmplReqActMsg.Ndx = action.Index
                oSmplReqActMsg.Opt = action.Opt
                oSmplReqActMsg.Text = action.Message
                If action.Workstation.RecID.Length Then
                    oWksInf = DatabaseSupport.FindWkstInf(moDatabase, action.Workstation.RecID)
                    oSmplReqActMsg.Wkst = oWksInf.Wkst
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(oWksInf)
                    If oSmplReqActMsg.Wkst = 0 Then
                        menumStatusCode = StatusCodes.scWkstInfNotFound
                        mstrStatusDetails = action.Workstation.RecID
                        Return False
                    End If
                End If
                moSmplReqActMsg.AddRec(oSmplReqActMsg)
            Next
            Return True

        Catch ex As Exception
            Throw ex

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqActMsg)

        End Try

    End Function

    ''' <summary>
    ''' Copies each process event's Index, Opt, Type and Name for the given action position. No
    ''' lookups are made, and the function has no path that returns False.
    ''' </summary>
    Private Function BuildSmplReqActEvnt(ByVal Coac As Integer, ByVal ConditionalAction As Requirement.ConditionalActionItem) As Boolean

        Dim oSmplReqActEvnt As New BelviMex.Interop.quameTo.SmplReqActEvnt

        For Each actionevent As Requirement.ConditionalActionItem.ActionProcessEventItem In ConditionalAction.ActionProcessEvents
            oSmplReqActEvnt.Clear()
            oSmplReqActEvnt.Coac = Coac
            oSmplReqActEvnt.Ndx = actionevent.Index
            oSmplReqActEvnt.Opt = actionevent.Opt
            oSmplReqActEvnt.Typ = actionevent.Type
            oSmplReqActEvnt.Name = actionevent.Name
            ' Add record to SmplReqActEvnt table
            moSmplReqActEvnt.AddRec(oSmplReqActEvnt)
        Next

        System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqActEvnt)

        Return True

    End Function

    ''' <summary>
    ''' Each process state action must name a state. Part and process are optional, but each must
    ''' resolve when given. The details for these failures name the action position and the RecID,
    ''' for example Conditional Action Part: Index 1: followed by the RecID for the second action.
    ''' </summary>
    Private Function BuildSmplReqActPs(ByVal Coac As Integer, ByVal ConditionalAction As Requirement.ConditionalActionItem) As Boolean

        Dim oSmplReqActPs As New BelviMex.Interop.quameTo.SmplReqActPs

        Try

            Dim oPrsd As BelviMex.Interop.quameTo.PrcsStateDef
            Dim oPart As BelviMex.Interop.quameTo.PartDat
            Dim oPrcs As BelviMex.Interop.quameTo.PrcsDat

            For Each action As Requirement.ConditionalActionItem.ActionProcessStateItem In ConditionalAction.ActionProcessStates
                oSmplReqActPs.Clear()
                oSmplReqActPs.Coac = Coac
                oSmplReqActPs.Ndx = action.Index
                oSmplReqActPs.Opt = action.Opt

                ' An empty state RecID stops the build before any lookup is made for this item.
                If action.State.RecID.Length = 0 Then
                    menumStatusCode = StatusCodes.scWkstInfNotFound
                    mstrStatusDetails = "Conditional Action Process State: Index " & Coac
                    Return False
                End If
                oPrsd = DatabaseSupport.FindPrcsStateDef(moDatabase, action.State.RecID)
                oSmplReqActPs.State = oPrsd.State
                System.Runtime.InteropServices.Marshal.ReleaseComObject(oPrsd)
                If oSmplReqActPs.State = 0 Then
                    menumStatusCode = StatusCodes.scPrcsStateDefNotFound
                    mstrStatusDetails = "Conditional Action Process State: Index " & Coac & ": " & action.State.RecID
                    Return False
                End If

                If action.Part.RecID.Length Then
                    oPart = DatabaseSupport.FindPartDat(moDatabase, action.Part.RecID)
                    oSmplReqActPs.Part = oPart.Part
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(oPart)
                    If oSmplReqActPs.Part = 0 Then
                        menumStatusCode = StatusCodes.scPartDatNotFound
                        mstrStatusDetails = "Conditional Action Part: Index " & Coac & ": " & action.Part.RecID
                        Return False
                    End If
                End If

                If action.Process.RecID.Length Then
                    oPrcs = DatabaseSupport.FindPrcsDat(moDatabase, action.Process.RecID)
                    oSmplReqActPs.Prcs = oPrcs.Prcs
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(oPrcs)
                    If oSmplReqActPs.Prcs = 0 Then
                        menumStatusCode = StatusCodes.scPartDatNotFound
                        mstrStatusDetails = "Conditional Action Process: Index " & Coac & ": " & action.Process.RecID
                        Return False
                    End If
                End If

                moSmplReqActPs.AddRec(oSmplReqActPs)

            Next

            Return True

        Catch ex As Exception
            Throw ex

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqActPs)

        End Try
    End Function

    ''' <summary>
    ''' Each sample request action must name a sampling requirement, looked up with the same
    ''' FindSmplReq function that Save uses. The workstation, part and process are optional, but
    ''' each must resolve when given. Each failure sets its own code, and the details hold the
    ''' action position and the RecID.
    ''' </summary>
    Private Function BuildSmplReqActSr(ByVal Coac As Integer, ByVal ConditionalAction As Requirement.ConditionalActionItem) As Boolean

        Dim oSmplReqActSr As New BelviMex.Interop.quameTo.SmplReqActSr

        Try

            Dim oSreq As BelviMex.Interop.quameTo.SmplReq
            Dim oWksInf As BelviMex.Interop.quameTo.WkstInf
            Dim oPart As BelviMex.Interop.quameTo.PartDat
            Dim oPrcs As BelviMex.Interop.quameTo.PrcsDat

            For Each action As Requirement.ConditionalActionItem.ActionSampleRequestItem In ConditionalAction.ActionSampleRequests
                oSmplReqActSr.Clear()
                oSmplReqActSr.Coac = Coac
                oSmplReqActSr.Ndx = action.Index
                oSmplReqActSr.Opt = action.Opt

                ' Sampling Requirement
                If action.SamplingRequirement.RecID.Length = 0 Then
                    menumStatusCode = StatusCodes.scSmplReqMissing
                    mstrStatusDetails = "Conditional Action Sampling Requirement: Index " & Coac & ": " & action.SamplingRequirement.RecID
                    Return False
                End If

                ' The returned record is released right after its Sreq is copied. A copied value
                ' of 0 then means the requirement was not found.
                oSreq = DatabaseSupport.FindSmplReq(moDatabase, action.SamplingRequirement.RecID)

                oSmplReqActSr.Sreq = oSreq.Sreq

                System.Runtime.InteropServices.Marshal.ReleaseComObject(oSreq)

                If oSmplReqActSr.Sreq = 0 Then
                    menumStatusCode = StatusCodes.scSmplReqNotFound
                    mstrStatusDetails = "Conditional Action Sampling Requirement: Index " & Coac & ": " & action.SamplingRequirement.RecID
                    Return False
                End If

                If action.Workstation.RecID.Length Then
                    oWksInf = DatabaseSupport.FindWkstInf(moDatabase, action.Workstation.RecID)
                    oSmplReqActSr.Wkst = oWksInf.Wkst
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(oWksInf)
                    If oSmplReqActSr.Wkst = 0 Then
                        menumStatusCode = StatusCodes.scWkstInfNotFound
                        mstrStatusDetails = action.Workstation.RecID
                        Return False
                    End If
                End If

                If action.Part.RecID.Length Then
                    oPart = DatabaseSupport.FindPartDat(moDatabase, action.Part.RecID)
                    oSmplReqActSr.Part = oPart.Part
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(oPart)
                    If oSmplReqActSr.Part = 0 Then
                        menumStatusCode = StatusCodes.scPartDatNotFound
                        mstrStatusDetails = "Conditional Action Part: Index " & Coac & ": " & action.Part.RecID
                        Return False
                    End If
                End If

                If action.Process.RecID.Length Then
                    oPrcs = DatabaseSupport.FindPrcsDat(moDatabase, action.Process.RecID)
                    oSmplReqActSr.Prcs = oPrcs.Prcs
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(oPrcs)
                    If oSmplReqActSr.Prcs = 0 Then
                        menumStatusCode = StatusCodes.scPartDatNotFound
                        mstrStatusDetails = "Conditional Action Process: Index " & Coac & ": " & action.Process.RecID
                        Return False
                    End If
                End If

                moSmplReqActSr.AddRec(oSmplReqActSr)
            Next

            Return True

        Catch ex As Exception
            Throw ex

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqActSr)

        End Try

    End Function

    ''' <summary>
    ''' Condition processes: each item needs a RecID that resolves to a nonzero Prcs key. Cmp takes
    ''' the item's Compare value, and the details give the action position and RecID.
    ''' </summary>
    Private Function BuildSmplReqCoPr(ByVal Coac As Integer, ByVal ConditionalAction As Requirement.ConditionalActionItem) As Boolean

        Dim oSmplReqCoPr As New BelviMex.Interop.quameTo.SmplReqCoPr

        Try

            Dim oPrcs As BelviMex.Interop.quameTo.PrcsDat

            For Each action As Requirement.ConditionalActionItem.ConditionResourceItem In ConditionalAction.ConditionProcesses
                oSmplReqCoPr.Clear()
                oSmplReqCoPr.Coac = Coac
                oSmplReqCoPr.Ndx = action.Index
                oSmplReqCoPr.Cmp = action.Compare
                If action.RecID.Length = 0 Then
                    menumStatusCode = StatusCodes.scPrcsDatMissing
                    mstrStatusDetails = "Conditional Process: Index " & Coac & ": " & action.RecID
                    Return False
                End If

                If action.RecID.Length Then
                    oPrcs = DatabaseSupport.FindPrcsDat(moDatabase, action.RecID)
                    oSmplReqCoPr.Prcs = oPrcs.Prcs
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(oPrcs)
                    If oSmplReqCoPr.Prcs = 0 Then
                        menumStatusCode = StatusCodes.scPrcsDatNotFound
                        mstrStatusDetails = "Conditional Action Process: Index " & Coac & ": " & action.RecID
                        Return False
                    End If
                End If

                moSmplReqCoPr.AddRec(oSmplReqCoPr)
            Next

            Return True

        Catch ex As Exception
            Throw ex

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqCoPr)

        End Try

    End Function

    ''' <summary>
    ''' Condition parts follow the CoPr pattern. A RecID is required and must resolve through
    ''' FindPartDat, otherwise the build fails with scPartDatMissing or scPartDatNotFound.
    ''' </summary>
    Private Function BuildSmplReqCoPt(ByVal Coac As Integer, ByVal ConditionalAction As Requirement.ConditionalActionItem) As Boolean

        Dim oSmplReqCoPt As New BelviMex.Interop.quameTo.SmplReqCoPt

        Dim oPart As BelviMex.Interop.quameTo.PartDat

        Try

            For Each action As Requirement.ConditionalActionItem.ConditionResourceItem In ConditionalAction.ConditionParts
                oSmplReqCoPt.Clear()
                oSmplReqCoPt.Coac = Coac
                oSmplReqCoPt.Ndx = action.Index
                oSmplReqCoPt.Cmp = action.Compare
                If action.RecID.Length = 0 Then
                    menumStatusCode = StatusCodes.scPartDatMissing
                    mstrStatusDetails = "Conditional Part: Index " & Coac & ": " & action.RecID
                    Return False
                End If
                If action.RecID.Length Then
                    oPart = DatabaseSupport.FindPartDat(moDatabase, action.RecID)
                    oSmplReqCoPt.Part = oPart.Part
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(oPart)
                    If oSmplReqCoPt.Part = 0 Then
                        menumStatusCode = StatusCodes.scPartDatNotFound
                        mstrStatusDetails = "Conditional Action Part: Index " & Coac & ": " & action.RecID
                        Return False
                    End If
                End If
                moSmplReqCoPt.AddRec(oSmplReqCoPt)

            Next

            Return True

        Catch ex As Exception
            Throw ex

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqCoPt)

        End Try

    End Function

    ''' <summary>
    ''' Condition states follow the same pattern, using FindPrcsStateDef and the process state
    ''' definition codes.
    ''' </summary>
    Private Function BuildSmplReqCoPs(ByVal Coac As Integer, ByVal ConditionalAction As Requirement.ConditionalActionItem) As Boolean

        Dim oSmplReqCoPs As New BelviMex.Interop.quameTo.SmplReqCoPs

        Try

            Dim oPrsd As BelviMex.Interop.quameTo.PrcsStateDef

            For Each action As Requirement.ConditionalActionItem.ConditionResourceItem In ConditionalAction.ConditionStates
                oSmplReqCoPs.Clear()
                oSmplReqCoPs.Coac = Coac
                oSmplReqCoPs.Ndx = action.Index
                oSmplReqCoPs.Cmp = action.Compare
                If action.RecID.Length = 0 Then
                    menumStatusCode = StatusCodes.scPrcsStateDefMissing
                    mstrStatusDetails = "Conditional State: Index " & Coac & ": " & action.RecID
                    Return False
                End If
                If action.RecID.Length Then
                    oPrsd = DatabaseSupport.FindPrcsStateDef(moDatabase, action.RecID)
                    oSmplReqCoPs.State = oPrsd.State
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(oPrsd)
                    If oSmplReqCoPs.State = 0 Then
                        menumStatusCode = StatusCodes.scPrcsStateDefNotFound
                        mstrStatusDetails = "Conditional Action State: Index " & Coac & ": " & action.RecID
                        Return False
                    End If
                End If

                moSmplReqCoPs.AddRec(oSmplReqCoPs)
            Next

            Return True

        Catch ex As Exception
            Throw ex

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqCoPs)

        End Try

    End Function

    ''' <summary>
    ''' Condition tests follow the same pattern, using FindTestDat and the test codes.
    ''' </summary>
    Private Function BuildSmplReqCoTs(ByVal Coac As Integer, ByVal ConditionalAction As Requirement.ConditionalActionItem) As Boolean

        Dim oSmplReqCoTs As New BelviMex.Interop.quameTo.SmplReqCoTs

        Try

            Dim oTestDat As BelviMex.Interop.quameTo.TestDat

            For Each action As Requirement.ConditionalActionItem.ConditionResourceItem In ConditionalAction.ConditionTests
                oSmplReqCoTs.Clear()
                oSmplReqCoTs.Coac = Coac
                oSmplReqCoTs.Ndx = action.Index
                oSmplReqCoTs.Cmp = action.Compare
                If action.RecID.Length = 0 Then
                    menumStatusCode = StatusCodes.scTestDatMissing
                    mstrStatusDetails = "Conditional Test: Index " & Coac & ": " & action.RecID
                    Return False
                End If
                If action.RecID.Length Then
                    oTestDat = DatabaseSupport.FindTestDat(moDatabase, action.RecID)
                    oSmplReqCoTs.Test = oTestDat.Test
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(oTestDat)
                    If oSmplReqCoTs.Test = 0 Then
                        menumStatusCode = StatusCodes.scTestDatNotFound
                        mstrStatusDetails = "Conditional Action Test: Index " & Coac & ": " & action.RecID
                        Return False
                    End If
                End If

                moSmplReqCoTs.AddRec(oSmplReqCoTs)
            Next

            Return True

        Catch ex As Exception
            Throw ex

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqCoTs)

        End Try

    End Function

    ''' <summary>
    ''' Condition values need no lookup. Index and Compare are copied, and the item's Value goes to
    ''' the Typ column. The function has no path that returns False.
    ''' </summary>
    Private Function BuildSmplReqCoVal(ByVal Coac As Integer, ByVal ConditionalAction As Requirement.ConditionalActionItem) As Boolean

        Dim oSmplReqCoVal As New BelviMex.Interop.quameTo.SmplReqCoVal

        For Each action As Requirement.ConditionalActionItem.ConditionValueItem In ConditionalAction.ConditionValues
            oSmplReqCoVal.Clear()
            oSmplReqCoVal.Coac = Coac
            oSmplReqCoVal.Ndx = action.Index
            oSmplReqCoVal.Cmp = action.Compare
            oSmplReqCoVal.Typ = action.Value
            moSmplReqCoVal.AddRec(oSmplReqCoVal)

        Next

        System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqCoVal)
        Return True
    End Function

#End Region

#Region "Add Requirement Procedures"

    ''' <summary>
    ''' Add new sampling requirement record
    ''' </summary>
    ''' <returns>Sampling requirement key - record was added
    ''' 0 - otherwise</returns>
    Private Function AddSmplReq() As Integer

        Try

            ' The main row is added before the dependents because each dependent copies
            ' moSmplReq.Sreq, the same value returned as the new key. The failure details carry
            ' the requirement name.
            If Not moSmplReq.Add(moDatabase, DatabaseAddConstants.NoAutomaticDate) Then
                menumStatusCode = StatusCodes.scAddSmplReqFailed
                mstrStatusDetails = "AddSmplReq: " & moSmplReq.Name
                Return 0
            End If

            ' Add dependents
            If Not AddDependents() Then
                ' The details come from the failing Add helper, since only the code is set here.
                ' Nothing in this method removes the main row already added.
                menumStatusCode = StatusCodes.scAddSmplReqFailed
                Return 0
            End If

            ' On success the details hold the new key, so StatusDescription ends in the key in
            ' parentheses.
            menumStatusCode = StatusCodes.scAddSuccessful
            mstrStatusDetails = moSmplReq.Sreq.ToString()

            ' Successful
            Return moSmplReq.Sreq

        Catch ex As Exception
            menumStatusCode = StatusCodes.scAddSmplReqFailed
            mstrStatusDetails = "AddSmplReq: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
            Return 0

        End Try

    End Function

#End Region

#Region "Edit Requirement Procedures"

    ''' <summary>
    ''' Edit existing sampling requirement record
    ''' </summary>
    Private Function EditSmplReq(ByVal SReq As Integer) As Integer

        ' Replaces the stored requirement in three steps: delete all dependent rows of SReq,
        ' update the main row matched by key, then add the freshly built dependents under the same
        ' key. Any exception becomes scEditSmplReqFailed and a return value of 0.
        Try

            ' Delete dependents
            If Not DeleteDependents(SReq) Then
                menumStatusCode = StatusCodes.scEditSmplReqFailed
                Return 0
            End If

            ' Setting Sreq with WhereEqual makes the key select the row for Edit. It also makes
            ' moSmplReq.Sreq the value that AddDependents copies into each child record.
            moSmplReq.Sreq = SReq
            moSmplReq.SreqFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual

            moSmplReq.Edit(moDatabase)

            ' Add dependents
            If Not AddDependents() Then
                menumStatusCode = StatusCodes.scEditSmplReqFailed
                Return 0
            End If

            ' On success the details hold the key, and the same key is returned to Save.
            menumStatusCode = StatusCodes.scEditSuccesful
            mstrStatusDetails = SReq.ToString()

            Return SReq

        Catch ex As Exception
            menumStatusCode = StatusCodes.scEditSmplReqFailed
            mstrStatusDetails = "EditSmplReq: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
            Return 0

        End Try

    End Function

#End Region

#Region "Add Dependents Procedures"

    ''' <summary>
    ''' Add all dependent records
    ''' </summary>
    Private Function AddDependents() As Boolean

        Try

            ' Order matters here. Tests are written before test options because AddSmplReqTestOpts
            ' reads the Ids back from the test buffer. Each helper sets only the details, and the
            ' caller sets the status code.
            If Not AddSmplReqPart() Then Return False
            If Not AddSmplReqPrcs() Then Return False
            If Not AddSmplReqTest() Then Return False
            If Not AddSmplReqTestOpts() Then Return False
            If Not AddSmplReqDesc() Then Return False
            If Not AddSmplReqState() Then Return False
            If Not AddSmplReqUsr() Then Return False
            If Not AddSmplReqOpt() Then Return False
            If Not AddSmplReqLOpt() Then Return False
            If Not AddSmplReqCoact() Then Return False

        Catch ex As Exception
            ' An exception sets the details here, and the caller still sets the code.
            mstrStatusDetails = "AddDependents: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
            Return False

        End Try

        Return True

    End Function

#End Region

#Region "Delete Dependents procedures"

    ''' <summary>
    ''' Delete all dependent objects
    ''' </summary>
    Private Function DeleteDependents(ByVal SReq As Integer) As Boolean

        ' Removes each child row of SReq table by table. Test options and conditional action
        ' children are not keyed by requirement, so DeleteSmplReqTest and DeleteSmplReqCoact
        ' delete them by test Id and by Coac before deleting their parents.
        Try

            ' Delete objects that can be fully updated
            If Not DeleteSmplReqPart(SReq) Then Return False
            If Not DeleteSmplReqPrcs(SReq) Then Return False
            If Not DeleteSmplReqTest(SReq) Then Return False
            If Not DeleteSmplReqDesc(SReq) Then Return False
            If Not DeleteSmplReqState(SReq) Then Return False
            If Not DeleteSmplReqUsr(SReq) Then Return False
            If Not DeleteSmplReqOpt(SReq) Then Return False
            If Not DeleteSmplReqLOpt(SReq) Then Return False
            If Not DeleteSmplReqCoact(SReq) Then Return False

            Return True

        Catch ex As Exception
            mstrStatusDetails = "DeleteDependents: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Deletes the part links of one requirement. The Sreq filter with WhereEqual selects the rows,
    ''' and the record's default member, called with the database, returning 0 means no rows, which
    ''' counts as success. A failure sets only the details and falls through to Return False.
    ''' Finally releases the work record on every path.
    ''' </summary>
    Private Function DeleteSmplReqPart(ByVal SReq As Integer) As Boolean

        Dim oSmplReqPart As New BelviMex.Interop.quameTo.SmplReqPart()

        Try
            oSmplReqPart.Sreq = SReq
            oSmplReqPart.SreqFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqPart(moDatabase) = 0 Then
                Return True
            End If

            If oSmplReqPart.Delete(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "DeleteSmplReqPart: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqPart: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqPart)

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Deletes the process links of one requirement with the same filter, empty-check and delete
    ''' steps as DeleteSmplReqPart.
    ''' </summary>
    Private Function DeleteSmplReqPrcs(ByVal SReq As Integer) As Boolean

        Dim oSmplReqPrcs As New BelviMex.Interop.quameTo.SmplReqPrcs()

        Try

            oSmplReqPrcs.Sreq = SReq
            oSmplReqPrcs.SreqFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqPrcs(moDatabase) = 0 Then
                Return True
            End If

            If oSmplReqPrcs.Delete(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "DeleteSmplReqPrcs: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqPrcs: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqPrcs)

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Test rows are fetched with Find so that each test's Id can be used to delete its options
    ''' before the tests themselves are removed. If Find returns no rows, the method succeeds
    ''' without deleting anything.
    ''' </summary>
    Private Function DeleteSmplReqTest(ByVal SReq As Integer) As Boolean

        Dim oSmplReqTest As New BelviMex.Interop.quameTo.SmplReqTest()

        Try

            oSmplReqTest.Buffer = 1000
            oSmplReqTest.Sreq = SReq
            oSmplReqTest.SreqFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqTest.Find(moDatabase, 0) Then

                ' Do ... Loop While handles the first found row before calling NextRec, so a
                ' requirement with a single test still has that test's options deleted.
                Do
                    If Not DeleteSmplReqTestopt(oSmplReqTest.Id) Then
                        Return False
                    End If
                Loop While oSmplReqTest.NextRec()

            Else
                Return True
            End If


            ' After all their options are gone, the test rows are deleted with the same Sreq
            ' filter.
            If oSmplReqTest.Delete(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "DeleteSmplReqTest: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqTest: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqTest)

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Options are keyed by their test's Id in Sreq_Test rather than by requirement, so here they
    ''' are reached only through DeleteSmplReqTest.
    ''' </summary>
    Private Function DeleteSmplReqTestopt(ByVal ID As Integer) As Boolean

        Dim oSmplReqTestopt As New BelviMex.Interop.quameTo.SmplReqTestopt()

        Try
            oSmplReqTestopt.Sreq_Test = ID
            oSmplReqTestopt.Sreq_TestFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqTestopt(moDatabase) = 0 Then
                Return True
            End If

            If oSmplReqTestopt.Delete(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "DeleteSmplReqTestopt: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqTestopt: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqTestopt)

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Deletes the descriptor records of one requirement. An empty match is a success, and a failed
    ''' delete sets details naming this method.
    ''' </summary>
    Private Function DeleteSmplReqDesc(ByVal SReq As Integer) As Boolean

        Dim oSmplReqDesc As New BelviMex.Interop.quameTo.SmplReqDesc()

        Try

            oSmplReqDesc.Sreq = SReq
            oSmplReqDesc.SreqFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqDesc(moDatabase) = 0 Then
                Return True
            End If

            If oSmplReqDesc.Delete(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "DeleteSmplReqDesc: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqDesc: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqDesc)

        End Try

        Return False
    End Function

    ''' <summary>
    ''' Deletes the process state links of one requirement, following the DeleteSmplReqPart pattern.
    ''' </summary>
    Private Function DeleteSmplReqState(ByVal SReq As Integer) As Boolean

        Dim oSmplReqState As New BelviMex.Interop.quameTo.SmplReqState()

        Try

            oSmplReqState.Sreq = SReq
            oSmplReqState.SreqFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqState(moDatabase) = 0 Then
                Return True
            End If

            If oSmplReqState.Delete(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "DeleteSmplReqState: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqState: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqState)

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Deletes the user links of one requirement, following the DeleteSmplReqPart pattern.
    ''' </summary>
    Private Function DeleteSmplReqUsr(ByVal SReq As Integer) As Boolean

        Dim oSmplReqUsr As New BelviMex.Interop.quameTo.SmplReqUsr()

        Try

            ' Build the SmplReqUsr object we want to modify
            oSmplReqUsr.Sreq = SReq
            oSmplReqUsr.SreqFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqUsr(moDatabase) = 0 Then
                Return True
            End If

            ' Delete SmplReqUsr
            If oSmplReqUsr.Delete(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "DeleteSmplReqUsr: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqUsr: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqUsr)

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Deletes the property option rows of one requirement, following the DeleteSmplReqPart
    ''' pattern.
    ''' </summary>
    Private Function DeleteSmplReqOpt(ByVal SReq As Integer) As Boolean

        Dim oSmplReqOpt As New BelviMex.Interop.quameTo.SmplReqOpt()

        Try

            oSmplReqOpt.Sreq = SReq
            oSmplReqOpt.SreqFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqOpt(moDatabase) = 0 Then
                Return True
            End If

            If oSmplReqOpt.Delete(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "DeleteSmplReqOpt: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqOpt: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqOpt)

        End Try

        Return False

    End Function
    ''' <summary>
    ''' Deletes the option rows held in the Lopt table for one requirement, following the
    ''' DeleteSmplReqPart pattern.
    ''' </summary>
    Private Function DeleteSmplReqLOpt(ByVal SReq As Integer) As Boolean

        Dim oSmplReqLOpt As New BelviMex.Interop.quameTo.SmplReqLopt()

        Try

            oSmplReqLOpt.Sreq = SReq
            oSmplReqLOpt.SreqFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqLOpt(moDatabase) = 0 Then
                Return True
            End If

            If oSmplReqLOpt.Delete(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "DeleteSmplReqLOpt: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqLOpt: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqLOpt)

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Walks the conditional action rows found for the requirement and deletes the eleven child
    ''' tables of each action by Coac. The action rows themselves are deleted last with the Sreq
    ''' filter. If Find returns no rows, the method succeeds.
    ''' </summary>
    Private Function DeleteSmplReqCoact(ByVal Sreq As Integer) As Boolean

        Dim oSmplReqCoact As New BelviMex.Interop.quameTo.SmplReqCoact()

        Try
            oSmplReqCoact.Buffer = 1000
            oSmplReqCoact.Sreq = Sreq
            oSmplReqCoact.SreqFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqCoact.Find(moDatabase, 0) Then

                ' A failing child delete returns False at once, leaving the actions already
                ' processed without children and the action rows themselves still present.
                Do

                    ' remove the dependents
                    If Not DeleteSmplReqActCmnt(oSmplReqCoact.Coac) Then Return False
                    If Not DeleteSmplReqActDoc(oSmplReqCoact.Coac) Then Return False
                    If Not DeleteSmplReqActEvnt(oSmplReqCoact.Coac) Then Return False
                    If Not DeleteSmplReqActMsg(oSmplReqCoact.Coac) Then Return False
                    If Not DeleteSmplReqActPs(oSmplReqCoact.Coac) Then Return False
                    If Not DeleteSmplReqActSr(oSmplReqCoact.Coac) Then Return False
                    If Not DeleteSmplReqCoPr(oSmplReqCoact.Coac) Then Return False
                    If Not DeleteSmplReqCoPs(oSmplReqCoact.Coac) Then Return False
                    If Not DeleteSmplReqCoPt(oSmplReqCoact.Coac) Then Return False
                    If Not DeleteSmplReqCoTs(oSmplReqCoact.Coac) Then Return False
                    If Not DeleteSmplReqCoVal(oSmplReqCoact.Coac) Then Return False

                Loop While oSmplReqCoact.NextRec()

                If oSmplReqCoact.Delete(moDatabase) Then
                    Return True
                Else
                    mstrStatusDetails = "DeleteSmplReqCoact: " & moSmplReq.Name & " DBLIB Error"
                End If

            Else
                Return True
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqCoact: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqCoact)

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Children of a conditional action are matched by Coac alone, with CoacFlag WhereEqual and no
    ''' Sreq filter.
    ''' </summary>
    Private Function DeleteSmplReqActCmnt(ByVal Coac As Integer) As Boolean

        Dim oSmplReqActCmnt As New BelviMex.Interop.quameTo.SmplReqActCmnt()

        Try

            ' Build the SmplReqActCmnt object we want to modify
            oSmplReqActCmnt.Coac = Coac
            oSmplReqActCmnt.CoacFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqActCmnt(moDatabase) = 0 Then
                Return True
            End If

            ' Delete SmplReqActCmnt
            If oSmplReqActCmnt.Delete(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "DeleteSmplReqActCmnt: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqActCmnt: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqActCmnt)

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Deletes the action document rows for one Coac, using the same empty-check and delete steps.
    ''' </summary>
    Private Function DeleteSmplReqActDoc(ByVal Coac As Integer) As Boolean

        Dim oSmplReqActDoc As New BelviMex.Interop.quameTo.SmplReqActDoc()

        Try

            ' Build the SmplReqActDoc object we want to modify
            oSmplReqActDoc.Coac = Coac
            oSmplReqActDoc.CoacFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqActDoc(moDatabase) = 0 Then
                Return True
            End If

            ' Delete SmplReqActDoc
            If oSmplReqActDoc.Delete(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "DeleteSmplReqActDoc: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqActDoc: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqActDoc)

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Deletes the action process event rows for one Coac.
    ''' </summary>
    Private Function DeleteSmplReqActEvnt(ByVal Coac As Integer) As Boolean

        Dim oSmplReqActEvnt As New BelviMex.Interop.quameTo.SmplReqActEvnt()

        Try

            ' Build the SmplReqActEvnt object we want to modify
            oSmplReqActEvnt.Coac = Coac
            oSmplReqActEvnt.CoacFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqActEvnt(moDatabase) = 0 Then
                Return True
            End If

            ' Delete SmplReqActEvnt
            If oSmplReqActEvnt.Delete(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "DeleteSmplReqActEvnt: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqActEvnt: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqActEvnt)

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Deletes the action message rows for one Coac.
    ''' </summary>
    Private Function DeleteSmplReqActMsg(ByVal Coac As Integer) As Boolean

        Dim oSmplReqActMsg As New BelviMex.Interop.quameTo.SmplReqActMsg()

        Try

            ' Build the SmplReqActMsg object we want to modify
            oSmplReqActMsg.Coac = Coac
            oSmplReqActMsg.CoacFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqActMsg(moDatabase) = 0 Then
                Return True
            End If

            ' Delete SmplReqActMsg
            If oSmplReqActMsg.Delete(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "DeleteSmplReqActMsg: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqActMsg: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqActMsg)

        End Try

        Return False


    End Function

    ''' <summary>
    ''' Deletes the action process state rows for one Coac.
    ''' </summary>
    Private Function DeleteSmplReqActPs(ByVal Coac As Integer) As Boolean

        Dim oSmplReqActPs As New BelviMex.Interop.quameTo.SmplReqActPs()

        Try

            oSmplReqActPs.Coac = Coac
            oSmplReqActPs.CoacFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqActPs(moDatabase) = 0 Then
                Return True
            End If

            ' Delete SmplReqActPs
            If oSmplReqActPs.Delete(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "DeleteSmplReqActPs: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqActPs: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqActPs)

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Deletes the action sample request rows for one Coac.
    ''' </summary>
    Private Function DeleteSmplReqActSr(ByVal Coac As Integer) As Boolean

        Dim oSmplReqActSr As New BelviMex.Interop.quameTo.SmplReqActSr()

        Try
            oSmplReqActSr.Coac = Coac
            oSmplReqActSr.CoacFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqActSr(moDatabase) = 0 Then
                Return True
            End If

            ' Delete SmplReqActSr
            If oSmplReqActSr.Delete(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "DeleteSmplReqActSr: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqActSr: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqActSr)

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Deletes the condition process rows for one Coac.
    ''' </summary>
    Private Function DeleteSmplReqCoPr(ByVal Coac As Integer) As Boolean

        Dim oSmplReqCoPr As New BelviMex.Interop.quameTo.SmplReqCoPr()

        Try

            ' Build the SmplReqCoPr object we want to modify
            oSmplReqCoPr.Coac = Coac
            oSmplReqCoPr.CoacFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqCoPr(moDatabase) = 0 Then
                Return True
            End If

            ' Delete SmplReqCoPr
            If oSmplReqCoPr.Delete(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "DeleteSmplReqCoPr: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqCoPr: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqCoPr)

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Deletes the condition state rows for one Coac.
    ''' </summary>
    Private Function DeleteSmplReqCoPs(ByVal Coac As Integer) As Boolean

        Dim oSmplReqCoPs As New BelviMex.Interop.quameTo.SmplReqCoPs()

        Try

            ' Build the SmplReqCoPs object we want to modify
            oSmplReqCoPs.Coac = Coac
            oSmplReqCoPs.CoacFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqCoPs(moDatabase) = 0 Then
                Return True
            End If

            ' Delete SmplReqCoPs
            If oSmplReqCoPs.Delete(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "DeleteSmplReqCoPs: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqCoPs: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqCoPs)

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Deletes the condition part rows for one Coac.
    ''' </summary>
    Private Function DeleteSmplReqCoPt(ByVal Coac As Integer) As Boolean

        Dim oSmplReqCoPt As New BelviMex.Interop.quameTo.SmplReqCoPt()

        Try

            ' Build the SmplReqCoPt object we want to modify
            oSmplReqCoPt.Coac = Coac
            oSmplReqCoPt.CoacFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqCoPt(moDatabase) = 0 Then
                Return True
            End If

            ' Delete SmplReqCoPt
            If oSmplReqCoPt.Delete(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "DeleteSmplReqCoPt: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqCoPt: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqCoPt)

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Deletes the condition test rows for one Coac.
    ''' </summary>
    Private Function DeleteSmplReqCoTs(ByVal Coac As Integer) As Boolean

        Dim oSmplReqCoTs As New BelviMex.Interop.quameTo.SmplReqCoTs()

        Try
            oSmplReqCoTs.Coac = Coac
            oSmplReqCoTs.CoacFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqCoTs(moDatabase) = 0 Then
                Return True
            End If

            ' Delete SmplReqCoTs
            If oSmplReqCoTs.Delete(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "DeleteSmplReqCoTs: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqCoTs: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqCoTs)

        End Try

        Return False


    End Function

    ''' <summary>
    ''' Deletes the condition value rows for one Coac, the last of the children handled per action.
    ''' </summary>
    Private Function DeleteSmplReqCoVal(ByVal Coac As Integer) As Boolean

        Dim oSmplReqCoVal As New BelviMex.Interop.quameTo.SmplReqCoVal()

        Try

            ' Build the SmplReqCoVal object we want to modify
            oSmplReqCoVal.Coac = Coac
            oSmplReqCoVal.CoacFlag = SQLFlagConstants.WhereEqual

            ' Check if there is anything to delete.
            If oSmplReqCoVal(moDatabase) = 0 Then
                Return True
            End If

            ' Delete SmplReqCoVal
            If oSmplReqCoVal.Delete(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "DeleteSmplReqCoVal: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "DeleteSmplReqCoVal: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oSmplReqCoVal)

        End Try

        Return False

    End Function

#End Region

#Region "Add Dependents Procedures"

    ''' <summary>
    ''' Writes the part links built earlier. An empty buffer, where FirstRec is False, counts as
    ''' success. Otherwise each record gets moSmplReq.Sreq and is written back with UpdateRec before
    ''' AddBuffer sends the whole buffer. A failure sets only the details.
    ''' </summary>
    Private Function AddSmplReqPart() As Boolean

        Try

            If Not moSmplReqPart.FirstRec() Then
                Return True
            End If

            Do

                moSmplReqPart.Sreq = moSmplReq.Sreq
                moSmplReqPart.UpdateRec(moSmplReqPart)

            Loop While moSmplReqPart.NextRec()

            If moSmplReqPart.AddBuffer(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "AddSmplReqPart: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqPart: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Writes the process links the same way as AddSmplReqPart, copying the parent key into each
    ''' buffered record before the single AddBuffer call.
    ''' </summary>
    Private Function AddSmplReqPrcs() As Boolean

        Try

            ' Make sure there are processes to add.
            If Not moSmplReqPrcs.FirstRec() Then
                Return True
            End If

            Do
                ' Update the Sreq key
                moSmplReqPrcs.Sreq = moSmplReq.Sreq
                moSmplReqPrcs.UpdateRec(moSmplReqPrcs)
            Loop While moSmplReqPrcs.NextRec()

            ' Add the buffer
            If moSmplReqPrcs.AddBuffer(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "AddSmplReqPrcs: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqPrcs: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Writes the test rows with the parent key. AddSmplReqTestOpts runs after this and reads the
    ''' Ids from this same buffer.
    ''' </summary>
    Private Function AddSmplReqTest() As Boolean

        Try

            ' Make sure there are tests to add.
            If Not moSmplReqTest.FirstRec() Then
                Return True
            End If


            Do
                ' Update the Sreq key
                moSmplReqTest.Sreq = moSmplReq.Sreq
                moSmplReqTest.UpdateRec(moSmplReqTest)
            Loop While moSmplReqTest.NextRec()

            ' Add the buffers
            If moSmplReqTest.AddBuffer(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "AddSmplReqTest: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqTest: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Links each test option to its stored test and writes the options. Example: an option built
    ''' with Sreq_Test 2 takes the Id at index 1 of the list, which is the second test record in
    ''' moSmplReqTest.
    ''' </summary>
    Private Function AddSmplReqTestOpts() As Boolean

        ' Make sure there are test options to add.
        If Not moSmplReqTestopt.FirstRec() Then
            Return True
        End If

        Dim IDs As New List(Of Integer)
        Try
            ' Collect the test IDs before updating the Testopt table.
            moSmplReqTest.FirstRec()
            ' The Ids are gathered first, in buffer order, so position n-1 holds the test that
            ' BuildSmplReqTest gave local Id n.
            Do
                IDs.Add(moSmplReqTest.Id)
            Loop While moSmplReqTest.NextRec()
        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqTestOpts: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
            Return False
        End Try

        Try
            Do
                ' A Sreq_Test outside 1 to IDs.Count makes the list indexer throw, and the Catch
                ' below reports it in the details.
                moSmplReqTestopt.Sreq_Test = IDs(moSmplReqTestopt.Sreq_Test - 1)
                moSmplReqTestopt.UpdateRec(moSmplReqTestopt)
            Loop While moSmplReqTestopt.NextRec()

            ' Add the buffers
            If moSmplReqTestopt.AddBuffer(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "AddSmplReqTestOpts: " & moSmplReq.Name & " DBLIB Error"
            End If
        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqTestOpts: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        End Try
        Return False

    End Function

    ''' <summary>
    ''' Writes the descriptor records with the parent key, following the AddSmplReqPart pattern.
    ''' </summary>
    Private Function AddSmplReqDesc() As Boolean

        Try

            ' Make sure there are Descriptors to add.
            If Not moSmplReqDesc.FirstRec() Then
                Return True
            End If

            Do
                ' Update the ID number
                moSmplReqDesc.Sreq = moSmplReq.Sreq
                moSmplReqDesc.UpdateRec(moSmplReqDesc)
            Loop While moSmplReqDesc.NextRec()

            ' Add the buffer
            If moSmplReqDesc.AddBuffer(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "AddSmplReqDesc: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqDesc: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Writes the process state links with the parent key.
    ''' </summary>
    Private Function AddSmplReqState() As Boolean

        Try

            ' Make sure there are states to add.
            If Not moSmplReqState.FirstRec() Then
                Return True
            End If

            Do
                ' Update the ID number
                moSmplReqState.Sreq = moSmplReq.Sreq
                moSmplReqState.UpdateRec(moSmplReqState)
            Loop While moSmplReqState.NextRec()

            ' Add the buffer
            If moSmplReqState.AddBuffer(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "AddSmplReqState: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqState: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Writes the user links with the parent key.
    ''' </summary>
    Private Function AddSmplReqUsr() As Boolean

        Try

            ' Make sure there are users to add.
            If Not moSmplReqUsr.FirstRec() Then
                Return True
            End If

            Do
                ' Update the ID number
                moSmplReqUsr.Sreq = moSmplReq.Sreq
                moSmplReqUsr.UpdateRec(moSmplReqUsr)
            Loop While moSmplReqUsr.NextRec()

            ' Add the buffer
            If moSmplReqUsr.AddBuffer(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "AddSmplReqUsr: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqUsr: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Writes the property option rows with the parent key.
    ''' </summary>
    Private Function AddSmplReqOpt() As Boolean

        Try

            If Not moSmplReqOpt.FirstRec() Then
                Return True
            End If

            Do
                ' Update the ID number
                moSmplReqOpt.Sreq = moSmplReq.Sreq
                moSmplReqOpt.UpdateRec(moSmplReqOpt)
            Loop While moSmplReqOpt.NextRec()

            ' Add the buffer
            If moSmplReqOpt.AddBuffer(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "AddSmplReqOpt: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqOpt: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Writes the Lopt rows with the parent key.
    ''' </summary>
    Private Function AddSmplReqLOpt() As Boolean

        Try

            If Not moSmplReqLOpt.FirstRec() Then
                Return True
            End If

            Do
                ' Update the ID number
                moSmplReqLOpt.Sreq = moSmplReq.Sreq
                moSmplReqLOpt.UpdateRec(moSmplReqLOpt)
            Loop While moSmplReqLOpt.NextRec()

            ' Add the buffer
            If moSmplReqLOpt.AddBuffer(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "AddSmplReqLOpt: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqLOpt: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Writes the action rows first, then reads the Coac of each record back in buffer order. That
    ''' list goes to the child writers, which replace each child's 0-based position with the Coac at
    ''' that index.
    ''' </summary>
    Private Function AddSmplReqCoact() As Boolean

        Try

            If Not moSmplReqCoAct.FirstRec() Then
                Return True
            End If

            Do
                moSmplReqCoAct.Sreq = moSmplReq.Sreq
                moSmplReqCoAct.UpdateRec(moSmplReqCoAct)
            Loop While moSmplReqCoAct.NextRec()

            ' Add the buffer
            If Not moSmplReqCoAct.AddBuffer(moDatabase) Then
                ' If the action rows cannot be written, no child writer runs.
                mstrStatusDetails = "AddSmplReqCoact: " & moSmplReq.Name & " DBLIB Error"
                Return False
            End If

            ' Position i of the list belongs to the action built i-th in BuildSmplReqCoAct, which
            ' is the Coac value its children were given there.
            Dim listCoacIDs As New List(Of Integer)

            Try
                If moSmplReqCoAct.FirstRec() Then
                    Do
                        listCoacIDs.Add(moSmplReqCoAct.Coac)
                    Loop While moSmplReqCoAct.NextRec()
                End If

                If Not AddSmplReqActCmnt(listCoacIDs) Then Return False
                If Not AddSmplReqActDoc(listCoacIDs) Then Return False
                If Not AddSmplReqActEvnt(listCoacIDs) Then Return False
                If Not AddSmplReqActMsg(listCoacIDs) Then Return False
                If Not AddSmplReqActPs(listCoacIDs) Then Return False
                If Not AddSmplReqActSr(listCoacIDs) Then Return False
                If Not AddSmplReqCoPr(listCoacIDs) Then Return False
                If Not AddSmplReqCoPs(listCoacIDs) Then Return False
                If Not AddSmplReqCoPt(listCoacIDs) Then Return False
                If Not AddSmplReqCoTs(listCoacIDs) Then Return False
                If Not AddSmplReqCoVal(listCoacIDs) Then Return False

                Return True

            Catch ex As Exception
                ' This inner Catch covers the read-back and all eleven child writers, and its
                ' details always use the same fixed method prefix.
                mstrStatusDetails = "AddSmplReqActCmnt: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
                Return False
            End Try

        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqCoact: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Remaps and writes the comment rows. Example: with three values in the list, a comment built
    ''' with Coac 2 gets the third value. The remap loop and the write sit in separate Try blocks,
    ''' each setting its own details.
    ''' </summary>
    Private Function AddSmplReqActCmnt(ByVal IDs As List(Of Integer)) As Boolean

        If Not moSmplReqActCmnt.FirstRec Then
            Return True
        End If

        Try
            Do
                ' A Coac at or beyond IDs.Count makes the list indexer throw, and the Catch
                ' returns False before anything is written.
                moSmplReqActCmnt.Coac = IDs(moSmplReqActCmnt.Coac)
                moSmplReqActCmnt.UpdateRec(moSmplReqActCmnt)
            Loop While moSmplReqActCmnt.NextRec()
        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqActCmnt: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
            Return False
        End Try

        Try
            If moSmplReqActCmnt.AddBuffer(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "AddSmplReqActCmnt: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqActCmnt: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
        End Try

        Return False


    End Function

    ''' <summary>
    ''' Remaps and writes the action document rows the same way as the comments.
    ''' </summary>
    Private Function AddSmplReqActDoc(ByVal IDs As List(Of Integer)) As Boolean

        If Not moSmplReqActDoc.FirstRec Then
            Return True
        End If

        Try
            Do
                moSmplReqActDoc.Coac = IDs(moSmplReqActDoc.Coac)
                moSmplReqActDoc.UpdateRec(moSmplReqActDoc)
            Loop While moSmplReqActDoc.NextRec()
        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqActDoc: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
            Return False
        End Try

        Try

            If moSmplReqActDoc.AddBuffer(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "AddSmplReqActDoc: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqActDoc: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Remaps and writes the action process event rows.
    ''' </summary>
    Private Function AddSmplReqActEvnt(ByVal IDs As List(Of Integer)) As Boolean

        If Not moSmplReqActEvnt.FirstRec Then
            Return True
        End If

        Try
            Do
                moSmplReqActEvnt.Coac = IDs(moSmplReqActEvnt.Coac)
                moSmplReqActEvnt.UpdateRec(moSmplReqActEvnt)
            Loop While moSmplReqActEvnt.NextRec()
        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqActEvnt: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
            Return False
        End Try

        Try

            If moSmplReqActEvnt.AddBuffer(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "AddSmplReqActEvnt: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqActEvnt: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Remaps and writes the action message rows.
    ''' </summary>
    Private Function AddSmplReqActMsg(ByVal IDs As List(Of Integer)) As Boolean

        If Not moSmplReqActMsg.FirstRec Then
            Return True
        End If

        Try
            Do
                moSmplReqActMsg.Coac = IDs(moSmplReqActMsg.Coac)
                moSmplReqActMsg.UpdateRec(moSmplReqActMsg)
            Loop While moSmplReqActMsg.NextRec()
        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqActMsg: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
            Return False
        End Try

        Try
            If moSmplReqActMsg.AddBuffer(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "AddSmplReqActMsg: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqActMsg: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Remaps and writes the action process state rows.
    ''' </summary>
    Private Function AddSmplReqActPs(ByVal IDs As List(Of Integer)) As Boolean

        If Not moSmplReqActPs.FirstRec Then
            Return True
        End If

        Try
            Do
                moSmplReqActPs.Coac = IDs(moSmplReqActPs.Coac)
                moSmplReqActPs.UpdateRec(moSmplReqActPs)
            Loop While moSmplReqActPs.NextRec()
        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqActPs: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
            Return False
        End Try

        Try
            If moSmplReqActPs.AddBuffer(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "AddSmplReqActPs: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqActPs: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Remaps and writes the action sample request rows.
    ''' </summary>
    Private Function AddSmplReqActSr(ByVal IDs As List(Of Integer)) As Boolean

        If Not moSmplReqActSr.FirstRec Then
            Return True
        End If

        Try
            Do
                moSmplReqActSr.Coac = IDs(moSmplReqActSr.Coac)
                moSmplReqActSr.UpdateRec(moSmplReqActSr)
            Loop While moSmplReqActSr.NextRec()
        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqActSr: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
            Return False
        End Try

        Try
            If moSmplReqActSr.AddBuffer(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "AddSmplReqActSr: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqActSr: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Remaps and writes the condition process rows.
    ''' </summary>
    Private Function AddSmplReqCoPr(ByVal IDs As List(Of Integer)) As Boolean

        If Not moSmplReqCoPr.FirstRec Then
            Return True
        End If

        Try
            Do
                moSmplReqCoPr.Coac = IDs(moSmplReqCoPr.Coac)
                moSmplReqCoPr.UpdateRec(moSmplReqCoPr)
            Loop While moSmplReqCoPr.NextRec()
        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqCoPr: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
            Return False
        End Try

        Try
            If moSmplReqCoPr.AddBuffer(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "AddSmplReqCoPr: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqCoPr: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Remaps and writes the condition state rows.
    ''' </summary>
    Private Function AddSmplReqCoPs(ByVal IDs As List(Of Integer)) As Boolean

        If Not moSmplReqCoPs.FirstRec Then
            Return True
        End If

        Try
            Do
                moSmplReqCoPs.Coac = IDs(moSmplReqCoPs.Coac)
                moSmplReqCoPs.UpdateRec(moSmplReqCoPs)
            Loop While moSmplReqCoPs.NextRec()
        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqCoPs: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
            Return False
        End Try

        Try
            If moSmplReqCoPs.AddBuffer(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "AddSmplReqCoPs: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqCoPs: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Remaps and writes the condition part rows.
    ''' </summary>
    Private Function AddSmplReqCoPt(ByVal IDs As List(Of Integer)) As Boolean

        If Not moSmplReqCoPt.FirstRec Then
            Return True
        End If

        Try
            Do
                moSmplReqCoPt.Coac = IDs(moSmplReqCoPt.Coac)
                moSmplReqCoPt.UpdateRec(moSmplReqCoPt)
            Loop While moSmplReqCoPt.NextRec()
        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqCoPt: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
            Return False
        End Try

        Try
            If moSmplReqCoPt.AddBuffer(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "AddSmplReqCoPt: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqCoPt: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Remaps and writes the condition test rows.
    ''' </summary>
    Private Function AddSmplReqCoTs(ByVal IDs As List(Of Integer)) As Boolean

        If Not moSmplReqCoTs.FirstRec Then
            Return True
        End If

        Try
            Do
                moSmplReqCoTs.Coac = IDs(moSmplReqCoTs.Coac)
                moSmplReqCoTs.UpdateRec(moSmplReqCoTs)
            Loop While moSmplReqCoTs.NextRec()
        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqCoTs: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
            Return False
        End Try

        Try
            If moSmplReqCoTs.AddBuffer(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "AddSmplReqCoTs: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqCoTs: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Remaps and writes the condition value rows, the last of the child writers.
    ''' </summary>
    Private Function AddSmplReqCoVal(ByVal IDs As List(Of Integer)) As Boolean

        If Not moSmplReqCoVal.FirstRec Then
            Return True
        End If

        Try
            Do
                moSmplReqCoVal.Coac = IDs(moSmplReqCoVal.Coac)
                moSmplReqCoVal.UpdateRec(moSmplReqCoVal)
            Loop While moSmplReqCoVal.NextRec()
        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqCoVal: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
            Return False
        End Try

        Try
            If moSmplReqCoVal.AddBuffer(moDatabase) Then
                Return True
            Else
                mstrStatusDetails = "AddSmplReqCoVal: " & moSmplReq.Name & " DBLIB Error"
            End If

        Catch ex As Exception
            mstrStatusDetails = "AddSmplReqCoVal: " & moSmplReq.Name & " - Unexpected Error:" & ex.Message
        End Try

        Return False

    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Each stored action must find a new action with the same Index and Logic whose child
    ''' collections all match. If the first such candidate fails any child comparison, Exit For ends
    ''' the search for that stored action, and the whole comparison returns False.
    ''' </summary>
    Private Function CompareConditionalActions(ByVal CurrentItems As Requirement.ConditionalActionItems, ByVal NewItems As Requirement.ConditionalActionItems) As Boolean
        Dim found As Boolean
        For index = 0 To CurrentItems.Count - 1
            Dim current As Requirement.ConditionalActionItem = CurrentItems(index)
            found = False
            For newIndex = 0 To NewItems.Count - 1
                Dim newitem As Requirement.ConditionalActionItem = NewItems(newIndex)
                If current.Index = newitem.Index AndAlso
                  current.Logic = newitem.Logic Then
                    ' The child checks run in this order, and the first failure stops the rest.
                    If Not CompareActionComments(current.ActionComments, newitem.ActionComments) Then Exit For
                    If Not CompareActionDocuments(current.ActionDocuments, newitem.ActionDocuments) Then Exit For
                    If Not CompareActionMessages(current.ActionMessages, newitem.ActionMessages) Then Exit For
                    If Not CompareActionProcessEvents(current.ActionProcessEvents, newitem.ActionProcessEvents) Then Exit For
                    If Not CompareActionProcessStates(current.ActionProcessStates, newitem.ActionProcessStates) Then Exit For
                    If Not CompareActionSampleRequests(current.ActionSampleRequests, newitem.ActionSampleRequests) Then Exit For
                    If Not CompareConditionResourceItems(current.ConditionParts, newitem.ConditionParts) Then Exit For
                    If Not CompareConditionResourceItems(current.ConditionProcesses, newitem.ConditionProcesses) Then Exit For
                    If Not CompareConditionResourceItems(current.ConditionStates, newitem.ConditionStates) Then Exit For
                    If Not CompareConditionResourceItems(current.ConditionTests, newitem.ConditionTests) Then Exit For
                    found = True
                    Exit For
                End If
            Next
            If found = False Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Descriptors are paired by Type and by Group compared case-insensitively. Once paired, a
    ''' difference in Index, Locked, RecID (case-insensitive) or Required returns False at once
    ''' instead of trying other candidates.
    ''' </summary>
    Private Function CompareDescriptorItems(ByVal CurrentItems As Requirement.DescriptorItems, ByVal NewItems As Requirement.DescriptorItems) As Boolean
        Dim found As Boolean
        For index = 0 To CurrentItems.Count - 1
            Dim current As Requirement.DescriptorItem = CurrentItems(index)
            found = False
            For newIndex = 0 To NewItems.Count - 1
                Dim newitem As Requirement.DescriptorItem = NewItems(newIndex)
                If current.Type = newitem.Type AndAlso
                  StrComp(current.Group, newitem.Group, CompareMethod.Text) = 0 Then
                    If current.Index <> newitem.Index Then Return False
                    If current.Locked <> newitem.Locked Then Return False
                    If StrComp(current.RecID, newitem.RecID, CompareMethod.Text) <> 0 Then Return False
                    If current.Required <> newitem.Required Then Return False
                    found = True
                    Exit For
                End If
            Next
            If found = False Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Options are paired by Type, and a paired option with a different Index returns False at
    ''' once.
    ''' </summary>
    Private Function CompareOptionItems(ByVal CurrentItems As Requirement.OptionItems, ByVal NewItems As Requirement.OptionItems) As Boolean
        Dim found As Boolean
        For index = 0 To CurrentItems.Count - 1
            Dim current As Requirement.OptionItem = CurrentItems(index)
            found = False
            For newIndex = 0 To NewItems.Count - 1
                Dim newitem As Requirement.OptionItem = NewItems(newIndex)
                If current.Type = newitem.Type Then
                    If current.Index <> newitem.Index Then Return False
                    found = True
                    Exit For
                End If
            Next
            If found = False Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Resource items match on RecID alone, compared case-sensitively with CompareMethod.Binary, so
    ''' P1 and p1 count as different and lead to an edit.
    ''' </summary>
    Private Function CompareResourceItems(ByVal CurrentItems As Requirement.ResourceItems, ByVal NewItems As Requirement.ResourceItems) As Boolean
        Dim found As Boolean
        For index = 0 To CurrentItems.Count - 1
            Dim current As Requirement.ResourceItem = CurrentItems(index)
            found = False
            For newIndex = 0 To NewItems.Count - 1
                Dim newitem As Requirement.ResourceItem = NewItems(newIndex)
                If StrComp(current.RecID, newitem.RecID, CompareMethod.Binary) = 0 Then
                    found = True
                    Exit For
                End If
            Next
            If found = False Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' A property matches only when Type, Index and Text are all equal, and Text uses the =
    ''' operator rather than StrComp.
    ''' </summary>
    Private Function CompareProperties(ByVal CurrentItems As Requirement.PropertyItems, ByVal NewItems As Requirement.PropertyItems) As Boolean
        Dim found As Boolean
        For index = 0 To CurrentItems.Count - 1
            Dim current As Requirement.PropertyItem = CurrentItems(index)
            found = False
            For newIndex = 0 To NewItems.Count - 1
                Dim newitem As Requirement.PropertyItem = NewItems(newIndex)
                If current.Type = newitem.Type AndAlso
                  current.Index = newitem.Index AndAlso
                  current.Text = newitem.Text Then
                    found = True
                    Exit For
                End If
            Next
            If found = False Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' A test matches on its Index together with its RecID compared case-sensitively.
    ''' </summary>
    Private Function CompareTests(ByVal CurrentItems As Requirement.TestItems, ByVal NewItems As Requirement.TestItems) As Boolean
        Dim found As Boolean
        For index = 0 To CurrentItems.Count - 1
            Dim current As Requirement.TestItem = CurrentItems(index)
            found = False
            For newIndex = 0 To NewItems.Count - 1
                Dim newitem As Requirement.TestItem = NewItems(newIndex)
                If current.Index = newitem.Index AndAlso
                  StrComp(current.RecID, newitem.RecID, CompareMethod.Binary) = 0 Then
                    found = True
                    Exit For
                End If
            Next
            If found = False Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Users are paired by Epid compared case-sensitively. A paired user with different start time,
    ''' end time or Opt returns False at once.
    ''' </summary>
    Private Function CompareUsers(ByVal CurrentItems As Requirement.UserItems, ByVal NewItems As Requirement.UserItems) As Boolean
        Dim found As Boolean
        For index = 0 To CurrentItems.Count - 1
            Dim current As Requirement.UserItem = CurrentItems(index)
            found = False
            For newIndex = 0 To NewItems.Count - 1
                Dim newitem As Requirement.UserItem = NewItems(newIndex)
                If StrComp(current.Epid, newitem.Epid, CompareMethod.Binary) = 0 Then
                    If current.EndTime_UTC <> newitem.EndTime_UTC Then Return False
                    If current.StartTime_UTC <> newitem.StartTime_UTC Then Return False
                    If current.Opt <> newitem.Opt Then Return False
                    found = True
                    Exit For
                End If
            Next
            If found = False Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' A comment matches when both Index and Opt are equal.
    ''' </summary>
    Private Function CompareActionComments(ByVal CurrentItems As Requirement.ConditionalActionItem.ActionCommentItems, ByVal NewItems As Requirement.ConditionalActionItem.ActionCommentItems) As Boolean
        Dim found As Boolean
        For index = 0 To CurrentItems.Count - 1
            Dim current As Requirement.ConditionalActionItem.ActionCommentItem = CurrentItems(index)
            found = False
            For newIndex = 0 To NewItems.Count - 1
                Dim newitem As Requirement.ConditionalActionItem.ActionCommentItem = NewItems(newIndex)
                If current.Index = newitem.Index AndAlso
                  current.Opt = newitem.Opt Then
                    found = True
                    Exit For
                End If
            Next
            If found = False Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' A document matches on Index, Opt and document RecID compared with =, and on workstation
    ''' RecID compared case-insensitively.
    ''' </summary>
    Private Function CompareActionDocuments(ByVal CurrentItems As Requirement.ConditionalActionItem.ActionDocumentItems, ByVal NewItems As Requirement.ConditionalActionItem.ActionDocumentItems) As Boolean
        Dim found As Boolean
        For index = 0 To CurrentItems.Count - 1
            Dim current As Requirement.ConditionalActionItem.ActionDocumentItem = CurrentItems(index)
            found = False
            For newIndex = 0 To NewItems.Count - 1
                Dim newitem As Requirement.ConditionalActionItem.ActionDocumentItem = NewItems(newIndex)
                If current.Index = newitem.Index AndAlso
                  current.Opt = newitem.Opt AndAlso
                  current.Document.RecID = newitem.Document.RecID AndAlso
                  StrComp(current.Workstation.RecID, newitem.Workstation.RecID, CompareMethod.Text) = 0 Then
                    found = True
                    Exit For
                End If
            Next
            If found = False Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' A message matches on Index, Opt, message text compared with =, and workstation RecID
    ''' compared case-insensitively.
    ''' </summary>
    Private Function CompareActionMessages(ByVal CurrentItems As Requirement.ConditionalActionItem.ActionMessageItems, ByVal NewItems As Requirement.ConditionalActionItem.ActionMessageItems) As Boolean
        Dim found As Boolean
        For index = 0 To CurrentItems.Count - 1
            Dim current As Requirement.ConditionalActionItem.ActionMessageItem = CurrentItems(index)
            found = False
            For newIndex = 0 To NewItems.Count - 1
                Dim newitem As Requirement.ConditionalActionItem.ActionMessageItem = NewItems(newIndex)
                If current.Index = newitem.Index AndAlso
                  current.Opt = newitem.Opt AndAlso
                  current.Message = newitem.Message AndAlso
                  StrComp(current.Workstation.RecID, newitem.Workstation.RecID, CompareMethod.Text) = 0 Then
                    found = True
                    Exit For
                End If
            Next
            If found = False Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' A process event matches when Index, Opt, Name and Type are all equal.
    ''' </summary>
    Private Function CompareActionProcessEvents(ByVal CurrentItems As Requirement.ConditionalActionItem.ActionProcessEventItems, ByVal NewItems As Requirement.ConditionalActionItem.ActionProcessEventItems) As Boolean
        Dim found As Boolean
        For index = 0 To CurrentItems.Count - 1
            Dim current As Requirement.ConditionalActionItem.ActionProcessEventItem = CurrentItems(index)
            found = False
            For newIndex = 0 To NewItems.Count - 1
                Dim newitem As Requirement.ConditionalActionItem.ActionProcessEventItem = NewItems(newIndex)
                If current.Index = newitem.Index AndAlso
                  current.Opt = newitem.Opt AndAlso
                  current.Name = newitem.Name AndAlso
                  current.Type = newitem.Type Then
                    found = True
                    Exit For
                End If
            Next
            If found = False Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' A process state action matches on Index and Opt, plus the part, process and state RecIDs,
    ''' each compared case-insensitively.
    ''' </summary>
    Private Function CompareActionProcessStates(ByVal CurrentItems As Requirement.ConditionalActionItem.ActionProcessStateItems, ByVal NewItems As Requirement.ConditionalActionItem.ActionProcessStateItems) As Boolean
        Dim found As Boolean
        For index = 0 To CurrentItems.Count - 1
            Dim current As Requirement.ConditionalActionItem.ActionProcessStateItem = CurrentItems(index)
            found = False
            For newIndex = 0 To NewItems.Count - 1
                Dim newitem As Requirement.ConditionalActionItem.ActionProcessStateItem = NewItems(newIndex)
                If current.Index = newitem.Index AndAlso
                  current.Opt = newitem.Opt AndAlso
                  StrComp(current.Part.RecID, newitem.Part.RecID, CompareMethod.Text) = 0 AndAlso
                  StrComp(current.Process.RecID, newitem.Process.RecID, CompareMethod.Text) = 0 AndAlso
                  StrComp(current.State.RecID, newitem.State.RecID, CompareMethod.Text) = 0 Then
                    found = True
                    Exit For
                End If
            Next
            If found = False Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' A sample request matches on Index and Opt, plus the part, process, sampling requirement and
    ''' workstation RecIDs, each compared case-insensitively.
    ''' </summary>
    Private Function CompareActionSampleRequests(ByVal CurrentItems As Requirement.ConditionalActionItem.ActionSampleRequestItems, ByVal NewItems As Requirement.ConditionalActionItem.ActionSampleRequestItems) As Boolean
        Dim found As Boolean
        For index = 0 To CurrentItems.Count - 1
            Dim current As Requirement.ConditionalActionItem.ActionSampleRequestItem = CurrentItems(index)
            found = False
            For newIndex = 0 To NewItems.Count - 1
                Dim newitem As Requirement.ConditionalActionItem.ActionSampleRequestItem = NewItems(newIndex)
                If current.Index = newitem.Index AndAlso
                  current.Opt = newitem.Opt AndAlso
                  StrComp(current.Part.RecID, newitem.Part.RecID, CompareMethod.Text) = 0 AndAlso
                  StrComp(current.Process.RecID, newitem.Process.RecID, CompareMethod.Text) = 0 AndAlso
                  StrComp(current.SamplingRequirement.RecID, newitem.SamplingRequirement.RecID, CompareMethod.Text) = 0 AndAlso
                  StrComp(current.Workstation.RecID, newitem.Workstation.RecID, CompareMethod.Text) = 0 Then
                    found = True
                    Exit For
                End If
            Next
            If found = False Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Used for condition parts, processes, states and tests. An item matches on Index, Compare and
    ''' a case-insensitive RecID.
    ''' </summary>
    Private Function CompareConditionResourceItems(ByVal CurrentItems As Requirement.ConditionalActionItem.ConditionResourceItems, ByVal NewItems As Requirement.ConditionalActionItem.ConditionResourceItems) As Boolean
        Dim found As Boolean
        For index = 0 To CurrentItems.Count - 1
            Dim current As Requirement.ConditionalActionItem.ConditionResourceItem = CurrentItems(index)
            found = False
            For newIndex = 0 To NewItems.Count - 1
                Dim newitem As Requirement.ConditionalActionItem.ConditionResourceItem = NewItems(newIndex)
                If current.Index = newitem.Index AndAlso
                  current.Compare = newitem.Compare AndAlso
                  StrComp(current.RecID, newitem.RecID, CompareMethod.Text) = 0 Then
                    found = True
                    Exit For
                End If
            Next
            If found = False Then
                Return False
            End If
        Next
        Return True
    End Function

#End Region

End Class
End Namespace
