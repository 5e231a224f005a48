' Loads one sampling requirement and all its child rows from the quameTo database into a toolkit
' Requirement object. Read(Integer) checks the connection through ValidateDatabase and finds the
' header row by key. It hands that row to the private Read, which copies the header fields and
' then calls one reader per child table in a fixed order, each keyed by the requirement number.
' The conditional-action reader in turn calls eleven builders, keyed by each action's Coac number.
' The Database property must be set before Read, and the finished object replaces the one behind
' Requirement only after every reader has returned.
Imports BelviMex.ProFicient.DataCollectionEngine.DAS
Imports BelviMex.IDEF.Toolkit.SamplingRequirement.Requirement
Imports BelviMex.IDEF.Toolkit.SamplingRequirement

Namespace ProFicient.PF4Support.SamplingRequirement
''' <summary>
''' One instance holds one database and one current requirement, so consecutive Read calls on the
''' same Reader overwrite the result of the previous call.
''' </summary>
Public Class Reader

  ''' <summary>
  ''' Only failure codes are ever assigned to this field, so a later successful Read leaves the last
  ''' failure code in place.
  ''' </summary>
  Private menumStatatusCode As StatusCodes = StatusCodes.scNone
  ''' <summary>
  ''' This is set only through the Database property and is shared by ValidateDatabase and every
  ''' child reader below.
  ''' </summary>
  Private moDatabase As BelviMex.Interop.quameTo.Database

  ''' <summary>
  ''' This starts as an empty Requirement and is only ever replaced by a newly built one, so the
  ''' Requirement property never returns Nothing.
  ''' </summary>
  Private moIDEF As New Requirement

  ''' <summary>
  ''' Read builds a fresh object instead of filling this one, so a caller that kept the previous
  ''' reference still sees the old data after a new Read.
  ''' </summary>
  Public ReadOnly Property Requirement() As Requirement
    Get
      Return moIDEF
    End Get
  End Property

#Region " Read Activity Attribute Implementation "

  Public ReadOnly Property StatusCode() As StatusCodes
    Get
      Return menumStatatusCode
    End Get
  End Property

  Public ReadOnly Property StatusDescription() As String
    Get
      Dim lsMesg As String = ""

      ' Each known code maps to fixed text, and lsMesg adds nothing to it because it stays an
      ' empty string.
      Select Case menumStatatusCode
        Case StatusCodes.scNone
          Return "No Error Encountered" & lsMesg
        Case StatusCodes.scNoDatabase
          Return "Invalid Database Object" & lsMesg
        Case StatusCodes.scNoConnection
          Return "No Database Connection" & lsMesg
        Case StatusCodes.scLostConnection
          Return "Lost Database Connection" & lsMesg
        Case StatusCodes.scInvalidSmplReqObject
          Return "Invalid Sampling Requirement Object" & lsMesg
        Case Else
          ' A value outside the enum is shown by its number; for example, a code cast from 7 gives
          ' "Unknown Error (7)".
          Return "Unknown Error (" & CStr(menumStatatusCode) & ")"
      End Select

    End Get
  End Property

  ''' <summary>
  ''' Only scNone is given an explicit value, so the others follow as scNoDatabase = 1,
  ''' scNoConnection = 2, scLostConnection = 3 and scInvalidSmplReqObject = 4.
  ''' </summary>
  Public Enum StatusCodes
    scNone = 0
    scNoDatabase
    scNoConnection
    scLostConnection
    scInvalidSmplReqObject
  End Enum

#End Region

  ''' <summary>
  ''' Loads the requirement whose Sreq key equals SReq. Returns False if the database fails
  ''' validation, no row matches, or anything throws while loading.
  ''' </summary>
  Public Function Read(ByVal SReq As Integer) As Boolean

    ' Validation sets StatusCode when it fails, but a missing row or an exception further down
    ' returns False without changing StatusCode.
    If ValidateDatabase() = False Then Return False

    ' The record object serves as both the query filter and the cursor over its result.
    Dim loRec As BelviMex.Interop.quameTo.SmplReq = New BelviMex.Interop.quameTo.SmplReq

    Try

      loRec.Sreq = SReq
      loRec.SreqFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
      ' Setting the key together with WhereEqual turns Find into an exact match on Sreq, so at
      ' most the matching row is loaded and no other row is checked.
      If loRec.Find(moDatabase, 0) = False Then Return False
      ' The Finally block runs only after this call returns, so the private Read still copies its
      ' fields from a live record.
      Return Read(loRec)

    Catch loEx As Exception

      ' The exception is dropped here, so a failure in any child reader shows up only as a False
      ' result.
      Return False

    Finally

      ' !!! Yes we are using a low level function here
      ' This kills the mys memory leak when closing from activity tools !!!
      ' This is from the low level cleanup using the alvilixDatabase functions
      System.Runtime.InteropServices.Marshal.ReleaseComObject(loRec)


    End Try

  End Function

  ''' <summary>
  ''' Besides its own type check, this method adds no handling of its own, so exceptions from the
  ''' lookups or the child readers pass up to Read(Integer).
  ''' </summary>
  Private Function Read(ByVal SmplReq As Object) As Boolean

    ' This type check is what the scInvalidSmplReqObject code reports.
    If TypeOf SmplReq Is BelviMex.Interop.quameTo.SmplReq = False Then
      menumStatatusCode = StatusCodes.scInvalidSmplReqObject
      Return False
    End If

    Dim loDbSmplReq As BelviMex.Interop.quameTo.SmplReq = SmplReq

    ' Create new Sampling requirement object
    Dim loNewSampReq As New Requirement
    loNewSampReq.Name = loDbSmplReq.Name
    loNewSampReq.Abbr = loDbSmplReq.Abbr
    loNewSampReq.Application = loDbSmplReq.App
    loNewSampReq.Configuration = loDbSmplReq.Cfg
    loNewSampReq.Index = loDbSmplReq.Ndx
    loNewSampReq.InitialTime = loDbSmplReq.Smpl_Init
    loNewSampReq.MaximumTime = loDbSmplReq.Smpl_Max
    loNewSampReq.MinimumTime = loDbSmplReq.Smpl_Min
    ' Owner and User are stored in the database as employee keys and are turned into employee ids
    ' here, through two different lookup helpers.
    loNewSampReq.Owner = DatabaseSupport.FindEmplInf(moDatabase, loDbSmplReq.Owner).Epid
    loNewSampReq.SampleSize = loDbSmplReq.Smpl_Size
    loNewSampReq.TargetTime = loDbSmplReq.Smpl_Tar
    loNewSampReq.Text = loDbSmplReq.Text
    loNewSampReq.User = DatabaseSupport.ResolveEpid(moDatabase, loDbSmplReq.User, Nothing)
    loNewSampReq.Crtm = loDbSmplReq.Crtm
    loNewSampReq.Edtm = loDbSmplReq.Edtm

    ' Part, Prcs and Desc release their records and rethrow, so a partly filled list is never
    ' published. The later reads have no handler, so an exception there reaches Read(Integer)
    ' and the whole Read returns False.
    ReadSmplReqPart(loDbSmplReq.Sreq, loNewSampReq)
    ReadSmplReqPrcs(loDbSmplReq.Sreq, loNewSampReq)
    ReadSmplReqDesc(loDbSmplReq.Sreq, loNewSampReq)
    ReadSmplReqTest(loDbSmplReq.Sreq, loNewSampReq)
    ReadSmplReqState(loDbSmplReq.Sreq, loNewSampReq)
    ReadSmplReqUser(loDbSmplReq.Sreq, loNewSampReq)
    ReadSmplReqOpt(loDbSmplReq.Sreq, loNewSampReq)
    ReadSmplReqLOpt(loDbSmplReq.Sreq, loNewSampReq)
    ' Every child reader receives the same Sreq value and adds to the same new object, which no
    ' caller can see until the assignment below.
    ReadSmplReqCoAct(loDbSmplReq.Sreq, loNewSampReq)

    ' We make the change at the point we know we can complete without exception
    moIDEF = loNewSampReq

    ' A successful load does not reset StatusCode to scNone.
    Return True

  End Function

#Region " [     Database      ] "

  ''' <summary>
  ''' The setter casts to quameTo.Database, so any other type throws here. Nothing is accepted
  ''' and then reported by ValidateDatabase as scNoDatabase.
  ''' </summary>
  Public Property Database() As Object
    Get
      Return moDatabase
    End Get
    Set(ByVal Value As Object)
      moDatabase = CType(Value, BelviMex.Interop.quameTo.Database)
    End Set
  End Property

  ''' <summary>
  ''' The checks run from the cheapest to the most involved, and the Nothing check comes first so
  ''' that the member calls after it cannot fail on a null reference.
  ''' </summary>
  Private Function ValidateDatabase() As Boolean

    If moDatabase Is Nothing Then
      menumStatatusCode = StatusCodes.scNoDatabase
      Return False
    End If

    ' IsConnected alone is not treated as enough, so a connection that reports itself open is
    ' still probed below.
    If moDatabase.IsConnected() = False Then
      menumStatatusCode = StatusCodes.scNoConnection
      Return False
    End If

    ' CheckConnection is reached through the _Database interface cast, and a False result is
    ' reported as a lost connection rather than as no connection.
    If CType(moDatabase, BelviMex.Interop.quameTo._Database).CheckConnection(False) Then
      Return True
    Else
      menumStatatusCode = StatusCodes.scLostConnection
      Return False
    End If

  End Function

#End Region

#Region " [     DB Parts      ] "

  ''' <summary>
  ''' Each part row holds a part key, which is resolved to the part's name before it is added, so
  ''' the Requirement keeps names and not keys.
  ''' </summary>
  Private Sub ReadSmplReqPart(ByVal SReq As Integer, ByVal Requirement As Requirement)

    Dim loPart As BelviMex.Interop.quameTo.SmplReqPart = New BelviMex.Interop.quameTo.SmplReqPart

    Try

      loPart.Buffer = 1000
      loPart.Sreq = SReq
      loPart.SreqFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
      ' Find leaves the cursor on the first matching row, and the Do ... Loop While form handles
      ' that row before NextRec advances; zero matching rows add nothing.
      If loPart.Find(moDatabase, 0) Then

        Do
          Requirement.Parts.Add(DatabaseSupport.FindPartDat(moDatabase, loPart.Part).Name)
        Loop While loPart.NextRec

      End If


    Catch ex As Exception
      Throw
    Finally
      System.Runtime.InteropServices.Marshal.ReleaseComObject(loPart)
    End Try

  End Sub


#End Region

#Region " [   DB Processes   ] "

  ''' <summary>
  ''' This follows the same pattern as the part reader, with each process key resolved to the
  ''' process name.
  ''' </summary>
  Private Sub ReadSmplReqPrcs(ByVal SReq As Integer, ByVal Requirement As Requirement)

    Dim loPrcs As BelviMex.Interop.quameTo.SmplReqPrcs = New BelviMex.Interop.quameTo.SmplReqPrcs

    Try

      loPrcs.Buffer = 1000
      loPrcs.Sreq = SReq
      loPrcs.SreqFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
      If loPrcs.Find(moDatabase, 0) Then

        Do
          Requirement.Processes.Add(DatabaseSupport.FindPrcsDat(moDatabase, loPrcs.Prcs).Name)
        Loop While loPrcs.NextRec

      End If


    Catch ex As Exception
      Throw
    Finally
      System.Runtime.InteropServices.Marshal.ReleaseComObject(loPrcs)
    End Try

  End Sub

#End Region

#Region " [  DB Descriptors   ] "

  ''' <summary>
  ''' Each descriptor row is turned into a group name and an item name according to its Typ, then
  ''' added together with its Dndx, Required and Locked values.
  ''' </summary>
  Private Sub ReadSmplReqDesc(ByVal SReq As Integer, ByVal Requirement As Requirement)

    ' These names are declared once outside the loop, but every branch of the Select sets both of
    ' them, so no name carries over from the previous row.
    Dim lsDataGroupName, lsDataName As String

    Dim loDesc As BelviMex.Interop.quameTo.SmplReqDesc = New BelviMex.Interop.quameTo.SmplReqDesc

    Dim loJobDat As BelviMex.Interop.quameTo.JobDat
    Dim loJobGrp As BelviMex.Interop.quameTo.JobGrp
    Dim loJobGrp1 As BelviMex.Interop.quameTo.JobGrp

    Dim loShftDat As BelviMex.Interop.quameTo.ShftDat
    Dim loShftGrp As BelviMex.Interop.quameTo.ShftGrp
    Dim loShftGrp1 As BelviMex.Interop.quameTo.ShftGrp

    Dim loPart As BelviMex.Interop.quameTo.PartDat

    Dim loPartLot As BelviMex.Interop.quameTo.PartLot

    Dim loDescDat As BelviMex.Interop.quameTo.DescDat
    Dim loDescGrp As BelviMex.Interop.quameTo.DescGrp

    Try

      loDesc.Buffer = 1000
      loDesc.Sreq = SReq
      loDesc.SreqFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
      If loDesc.Find(moDatabase, 0) Then

        Do

          Select Case loDesc.Typ

            Case DescriptorTypes.Job

              ' A nonzero Item names a specific job, and its group comes from the job's own Jbgp;
              ' otherwise a nonzero Group names only the group; with both zero, both names stay
              ' empty. For example, Item = 0 and Group = 5 gives an empty item name and the name
              ' of job group 5.
              If loDesc.Item <> 0 Then
                loJobDat = DatabaseSupport.FindJobDat(moDatabase, loDesc.Item)
                loJobGrp = DatabaseSupport.FindJobGrp(moDatabase, loJobDat.Jbgp)
                lsDataName = loJobDat.Name
                lsDataGroupName = loJobGrp.Name
                Runtime.InteropServices.Marshal.ReleaseComObject(loJobDat)
                Runtime.InteropServices.Marshal.ReleaseComObject(loJobGrp)
              ElseIf loDesc.Group <> 0 Then
                loJobGrp1 = DatabaseSupport.FindJobGrp(moDatabase, loDesc.Group)
                lsDataName = ""
                lsDataGroupName = loJobGrp1.Name
                Runtime.InteropServices.Marshal.ReleaseComObject(loJobGrp1)
              Else
                lsDataName = ""
                lsDataGroupName = ""
              End If

            Case DescriptorTypes.Shift

              ' Shift rows resolve the same way as job rows, taking the group from the shift's
              ' Shgp when Item is set.
              If loDesc.Item <> 0 Then
                loShftDat = DatabaseSupport.FindShftDat(moDatabase, loDesc.Item)
                loShftGrp = DatabaseSupport.FindShftGrp(moDatabase, loShftDat.Shgp)
                lsDataGroupName = loShftGrp.Name
                lsDataName = loShftDat.Name
                Runtime.InteropServices.Marshal.ReleaseComObject(loShftGrp)
                Runtime.InteropServices.Marshal.ReleaseComObject(loShftDat)
              ElseIf loDesc.Group <> 0 Then
                loShftGrp1 = DatabaseSupport.FindShftGrp(moDatabase, loDesc.Group)
                lsDataName = ""
                lsDataGroupName = loShftGrp1.Name
                Runtime.InteropServices.Marshal.ReleaseComObject(loShftGrp1)
              Else
                lsDataName = ""
                lsDataGroupName = ""
              End If

            Case DescriptorTypes.Lot

              ' Lot rows always look up the lot by Item, unlike the job and shift cases, which
              ' skip the lookup when Item is zero.
              loPartLot = DatabaseSupport.FindPartLot(moDatabase, loDesc.Item)
              lsDataName = loPartLot.Name

              ' When the looked-up lot has a nonzero Lot, its own Part supplies the group name;
              ' otherwise the descriptor's Group is used as the part key.
              If loPartLot.Lot <> 0 Then
                loPart = DatabaseSupport.FindPartDat(moDatabase, loPartLot.Part)
              Else
                loPart = DatabaseSupport.FindPartDat(moDatabase, loDesc.Group)
              End If

              lsDataGroupName = loPart.Name
              Runtime.InteropServices.Marshal.ReleaseComObject(loPart)
              Runtime.InteropServices.Marshal.ReleaseComObject(loPartLot)

            Case DescriptorTypes.UserDefined

              loDescDat = DatabaseSupport.FindDescDat(moDatabase, loDesc.Item)
              lsDataName = loDescDat.Name

              ' The group comes from the descriptor value's Dsgp when its Desc is nonzero, and
              ' from the descriptor row's Group otherwise.
              If loDescDat.Desc <> 0 Then
                loDescGrp = DatabaseSupport.FindDescGrp(moDatabase, loDescDat.Dsgp)
              Else
                loDescGrp = DatabaseSupport.FindDescGrp(moDatabase, loDesc.Group)
              End If

              lsDataGroupName = loDescGrp.Name
              Runtime.InteropServices.Marshal.ReleaseComObject(loDescDat)
              Runtime.InteropServices.Marshal.ReleaseComObject(loDescGrp)

            ' An unrecognised Typ is still added, with both names empty.
            Case Else

              lsDataName = ""
              lsDataGroupName = ""

          End Select

          ' The raw Typ value is cast to DescriptorTypes here, so a row whose type fell into Case
          ' Else keeps its original number.
          Requirement.Descriptors.Add(CType(loDesc.Typ, DescriptorTypes), lsDataGroupName, lsDataName, loDesc.Dndx, loDesc.Required, loDesc.Locked)

        Loop While loDesc.NextRec

      End If


    Catch ex As Exception
      Throw

    Finally
      System.Runtime.InteropServices.Marshal.ReleaseComObject(loDesc)
    End Try

  End Sub

#End Region

#Region " [      Tests       ] "

  ''' <summary>
  ''' Each test key is resolved to the test name and added with the row's Tndx.
  ''' </summary>
  Private Sub ReadSmplReqTest(ByVal SReq As Integer, ByVal Requirement As Requirement)

    Dim loTest As BelviMex.Interop.quameTo.SmplReqTest = New BelviMex.Interop.quameTo.SmplReqTest

    loTest.Buffer = 1000
    loTest.Sreq = SReq
    loTest.SreqFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
    If loTest.Find(moDatabase, 0) Then

      Do
        Requirement.Tests.Add(DatabaseSupport.FindTestDat(moDatabase, loTest.Test).Name, loTest.Tndx)
      Loop While loTest.NextRec

    End If

    System.Runtime.InteropServices.Marshal.ReleaseComObject(loTest)

  End Sub

#End Region

#Region " [ Process States   ] "

  ''' <summary>
  ''' Each state key is resolved through the process-state definitions, and only the state's name is
  ''' added.
  ''' </summary>
  Private Sub ReadSmplReqState(ByVal SReq As Integer, ByVal Requirement As Requirement)

    Dim loState As BelviMex.Interop.quameTo.SmplReqState = New BelviMex.Interop.quameTo.SmplReqState

    loState.Buffer = 1000
    loState.Sreq = SReq
    loState.SreqFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
    If loState.Find(moDatabase, 0) Then

      Do
        Requirement.ProcessStates.Add(DatabaseSupport.FindPrcsStateDef(moDatabase, loState.State).Name)
      Loop While loState.NextRec

    End If

    System.Runtime.InteropServices.Marshal.ReleaseComObject(loState)

  End Sub

#End Region

#Region " [    Users Rights  ] "

  ''' <summary>
  ''' Each user row adds an employee id with the row's Sttm, Fntm and Opt values.
  ''' </summary>
  Private Sub ReadSmplReqUser(ByVal SReq As Integer, ByVal Requirement As Requirement)

    Dim loUser As BelviMex.Interop.quameTo.SmplReqUsr = New BelviMex.Interop.quameTo.SmplReqUsr

    Dim loEmp As BelviMex.Interop.quameTo.EmplInf

    loUser.Buffer = 1000
    loUser.Sreq = SReq
    loUser.SreqFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
    If loUser.Find(moDatabase, 0) Then

      Do
        loEmp = DatabaseSupport.FindEmplInf(moDatabase, loUser.Empl)
        Requirement.Users.Add(loEmp.Epid, loUser.Sttm, loUser.Fntm, loUser.Opt)
        ' The employee record is released on each pass, after its Epid has been read.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(loEmp)
      Loop While loUser.NextRec

    End If

    System.Runtime.InteropServices.Marshal.ReleaseComObject(loUser)

  End Sub

#End Region

#Region " [  Options Rights   ] "

  ''' <summary>
  ''' These rows fill Requirement.Properties with the raw Typ, Ndx and Lstr values, without any
  ''' lookups.
  ''' </summary>
  Private Sub ReadSmplReqOpt(ByVal SReq As Integer, ByVal Requirement As Requirement)

    Dim loOpt As BelviMex.Interop.quameTo.SmplReqOpt = New BelviMex.Interop.quameTo.SmplReqOpt

    loOpt.Buffer = 1000
    loOpt.Sreq = SReq
    loOpt.SreqFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
    If loOpt.Find(moDatabase, 0) Then

      Do
        Requirement.Properties.Add(loOpt.Typ, loOpt.Ndx, loOpt.Lstr)
      Loop While loOpt.NextRec

    End If

    System.Runtime.InteropServices.Marshal.ReleaseComObject(loOpt)

  End Sub

#End Region

#Region " [ List Options     ] "

  ''' <summary>
  ''' These rows fill Requirement.Options with the raw Typ and Opt pairs.
  ''' </summary>
  Private Sub ReadSmplReqLOpt(ByVal SReq As Integer, ByVal Requirement As Requirement)

    Dim loOpt As BelviMex.Interop.quameTo.SmplReqLopt = New BelviMex.Interop.quameTo.SmplReqLopt

    loOpt.Buffer = 1000
    loOpt.Sreq = SReq
    loOpt.SreqFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
    If loOpt.Find(moDatabase, 0) Then

      Do
        Requirement.Options.Add(loOpt.Typ, loOpt.Opt)
      Loop While loOpt.NextRec

    End If

    System.Runtime.InteropServices.Marshal.ReleaseComObject(loOpt)

  End Sub

#End Region

#Region " [ Conditional Actions ] "

  ''' <summary>
  ''' Each conditional-action row becomes one item, and that item's Coac number then keys eleven
  ''' further queries that fill its action and condition lists.
  ''' </summary>
  Private Sub ReadSmplReqCoAct(ByVal SReq As Integer, ByVal Requirement As Requirement)

    Dim loAction As BelviMex.Interop.quameTo.SmplReqCoact = New BelviMex.Interop.quameTo.SmplReqCoact

    loAction.Buffer = 1000
    loAction.Sreq = SReq
    loAction.SreqFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
    If loAction.Find(moDatabase, 0) Then

      Dim loNewAction As Requirement.ConditionalActionItem
      Do

        ' The item has to exist before the builders run, because they fill the collections that
        ' Add returns on it.
        loNewAction = Requirement.ConditionalActions.Add(loAction.Ndx, loAction.Logic)

        ' Build Actions
        BuildSmplReqActCmnt(loAction.Coac, loNewAction.ActionComments)
        ' The six action builders and the five condition builders each run one query per action,
        ' so the number of queries grows with the number of action rows.
        BuildSmplReqActDoc(loAction.Coac, loNewAction.ActionDocuments)
        BuildSmplReqActEvnt(loAction.Coac, loNewAction.ActionProcessEvents)
        BuildSmplReqActMsg(loAction.Coac, loNewAction.ActionMessages)
        BuildSmplReqActPs(loAction.Coac, loNewAction.ActionProcessStates)
        BuildSmplReqActSr(loAction.Coac, loNewAction.ActionSampleRequests)

        ' Build Conditions
        BuildSmplReqCoPr(loAction.Coac, loNewAction.ConditionProcesses)
        BuildSmplReqCoPs(loAction.Coac, loNewAction.ConditionStates)
        BuildSmplReqCoPt(loAction.Coac, loNewAction.ConditionParts)
        BuildSmplReqCoTs(loAction.Coac, loNewAction.ConditionTests)
        BuildSmplReqCoVal(loAction.Coac, loNewAction.ConditionValues)

      Loop While loAction.NextRec

    End If

    System.Runtime.InteropServices.Marshal.ReleaseComObject(loAction)

  End Sub

  ''' <summary>
  ''' Unlike the readers above, the builders filter on CoacFlag rather than SreqFlag, so their rows
  ''' belong to one action, not to the whole requirement.
  ''' </summary>
  Private Sub BuildSmplReqActCmnt(ByVal Coac As Integer, ByVal CommentActions As Requirement.ConditionalActionItem.ActionCommentItems)

    Dim loDetail As BelviMex.Interop.quameTo.SmplReqActCmnt = New BelviMex.Interop.quameTo.SmplReqActCmnt


    loDetail.Buffer = 1000
    loDetail.Coac = Coac
    loDetail.CoacFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
    If loDetail.Find(moDatabase, 0) Then

      Do
        ' Comment actions carry only an index and the Opt value, and need no lookups.
        CommentActions.Add(loDetail.Ndx, loDetail.Opt)
      Loop While loDetail.NextRec

    End If

    System.Runtime.InteropServices.Marshal.ReleaseComObject(loDetail)

  End Sub

  Private Sub BuildSmplReqActDoc(ByVal Coac As Integer, ByVal DocumentActions As Requirement.ConditionalActionItem.ActionDocumentItems)

    Dim loDetail As BelviMex.Interop.quameTo.SmplReqActDoc = New BelviMex.Interop.quameTo.SmplReqActDoc

    loDetail.Buffer = 1000
    loDetail.Coac = Coac
    loDetail.CoacFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
    If loDetail.Find(moDatabase, 0) Then

      Do
        ' Document and workstation keys are resolved to names, so one row calls two lookups.
        DocumentActions.Add(loDetail.Ndx, DatabaseSupport.FindDocInf(moDatabase, loDetail.Doc).Name, DatabaseSupport.FindWkstInf(moDatabase, loDetail.Wkst).Name, loDetail.Opt)
      Loop While loDetail.NextRec

    End If

    System.Runtime.InteropServices.Marshal.ReleaseComObject(loDetail)

  End Sub

  Private Sub BuildSmplReqActEvnt(ByVal Coac As Integer, ByVal EventActions As Requirement.ConditionalActionItem.ActionProcessEventItems)

    Dim loDetail As BelviMex.Interop.quameTo.SmplReqActEvnt = New BelviMex.Interop.quameTo.SmplReqActEvnt


    loDetail.Buffer = 1000
    loDetail.Coac = Coac
    loDetail.CoacFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
    If loDetail.Find(moDatabase, 0) Then

      Do
        ' Event actions are stored with the raw Typ and Name taken from the row.
        EventActions.Add(loDetail.Ndx, loDetail.Typ, loDetail.Name, loDetail.Opt)
      Loop While loDetail.NextRec

    End If

    System.Runtime.InteropServices.Marshal.ReleaseComObject(loDetail)

  End Sub

  Private Sub BuildSmplReqActMsg(ByVal Coac As Integer, ByVal MessageActions As Requirement.ConditionalActionItem.ActionMessageItems)

    Dim loDetail As BelviMex.Interop.quameTo.SmplReqActMsg = New BelviMex.Interop.quameTo.SmplReqActMsg

    loDetail.Buffer = 1000
    loDetail.Coac = Coac
    loDetail.CoacFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
    If loDetail.Find(moDatabase, 0) Then

      Do
        ' The message text is stored as read, and only the workstation key is resolved to a name.
        MessageActions.Add(loDetail.Ndx, loDetail.Text, DatabaseSupport.FindWkstInf(moDatabase, loDetail.Wkst).Name, loDetail.Opt)
      Loop While loDetail.NextRec

    End If

    System.Runtime.InteropServices.Marshal.ReleaseComObject(loDetail)

  End Sub

  Private Sub BuildSmplReqActPs(ByVal Coac As Integer, ByVal StateActions As Requirement.ConditionalActionItem.ActionProcessStateItems)

    Dim loDetail As BelviMex.Interop.quameTo.SmplReqActPs = New BelviMex.Interop.quameTo.SmplReqActPs

    loDetail.Buffer = 1000
    loDetail.Coac = Coac
    loDetail.CoacFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
    If loDetail.Find(moDatabase, 0) Then

      Do
        ' One row resolves three keys, for the state, the process and the part, into names.
        StateActions.Add(loDetail.Ndx, DatabaseSupport.FindPrcsStateDef(moDatabase, loDetail.State).Name, DatabaseSupport.FindPrcsDat(moDatabase, loDetail.Prcs).Name, DatabaseSupport.FindPartDat(moDatabase, loDetail.Part).Name, loDetail.Opt)
      Loop While loDetail.NextRec

    End If

    System.Runtime.InteropServices.Marshal.ReleaseComObject(loDetail)

  End Sub

  Private Sub BuildSmplReqActSr(ByVal Coac As Integer, ByVal RequestActions As Requirement.ConditionalActionItem.ActionSampleRequestItems)

    Dim loDetail As BelviMex.Interop.quameTo.SmplReqActSr = New BelviMex.Interop.quameTo.SmplReqActSr

    loDetail.Buffer = 1000
    loDetail.Coac = Coac
    loDetail.CoacFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
    If loDetail.Find(moDatabase, 0) Then

      Do
        ' The Sreq in this detail row refers to another sampling requirement to request, not to
        ' the one being read, and it is resolved to that requirement's name.
        RequestActions.Add(loDetail.Ndx, DatabaseSupport.FindSmplReq(moDatabase, loDetail.Sreq).Name, DatabaseSupport.FindWkstInf(moDatabase, loDetail.Wkst).Name, DatabaseSupport.FindPrcsDat(moDatabase, loDetail.Prcs).Name, DatabaseSupport.FindPartDat(moDatabase, loDetail.Part).Name, loDetail.Opt)
      Loop While loDetail.NextRec

    End If

    System.Runtime.InteropServices.Marshal.ReleaseComObject(loDetail)

  End Sub

  Private Sub BuildSmplReqCoPr(ByVal Coac As Integer, ByVal ProcessConditions As Requirement.ConditionalActionItem.ConditionResourceItems)

    Dim loDetail As BelviMex.Interop.quameTo.SmplReqCoPr = New BelviMex.Interop.quameTo.SmplReqCoPr

    loDetail.Buffer = 1000
    loDetail.Coac = Coac
    loDetail.CoacFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
    If loDetail.Find(moDatabase, 0) Then

      Do
        ' Process, state, part and test conditions all share the ConditionResourceItems type and
        ' each add an index, a resolved name and the raw Cmp value.
        ProcessConditions.Add(loDetail.Ndx, DatabaseSupport.FindPrcsDat(moDatabase, loDetail.Prcs).Name, loDetail.Cmp)
      Loop While loDetail.NextRec

    End If

    System.Runtime.InteropServices.Marshal.ReleaseComObject(loDetail)

  End Sub

  Private Sub BuildSmplReqCoPs(ByVal Coac As Integer, ByVal StateConditions As Requirement.ConditionalActionItem.ConditionResourceItems)

    Dim loDetail As BelviMex.Interop.quameTo.SmplReqCoPs = New BelviMex.Interop.quameTo.SmplReqCoPs

    loDetail.Buffer = 1000
    loDetail.Coac = Coac
    loDetail.CoacFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
    If loDetail.Find(moDatabase, 0) Then

      Do
        ' State keys are resolved through the same process-state definitions that ReadSmplReqState
        ' uses.
        StateConditions.Add(loDetail.Ndx, DatabaseSupport.FindPrcsStateDef(moDatabase, loDetail.State).Name, loDetail.Cmp)
      Loop While loDetail.NextRec

    End If

    System.Runtime.InteropServices.Marshal.ReleaseComObject(loDetail)

  End Sub

  Private Sub BuildSmplReqCoPt(ByVal Coac As Integer, ByVal PartConditions As Requirement.ConditionalActionItem.ConditionResourceItems)

    Dim loDetail As BelviMex.Interop.quameTo.SmplReqCoPt = New BelviMex.Interop.quameTo.SmplReqCoPt

    loDetail.Buffer = 1000
    loDetail.Coac = Coac
    loDetail.CoacFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
    If loDetail.Find(moDatabase, 0) Then

      Do
        ' Part keys are resolved to names with the same part lookup as the part reader.
        PartConditions.Add(loDetail.Ndx, DatabaseSupport.FindPartDat(moDatabase, loDetail.Part).Name, loDetail.Cmp)
      Loop While loDetail.NextRec

    End If

    System.Runtime.InteropServices.Marshal.ReleaseComObject(loDetail)

  End Sub

  Private Sub BuildSmplReqCoTs(ByVal Coac As Integer, ByVal TestConditions As Requirement.ConditionalActionItem.ConditionResourceItems)

    Dim loDetail As BelviMex.Interop.quameTo.SmplReqCoTs = New BelviMex.Interop.quameTo.SmplReqCoTs

    loDetail.Buffer = 1000
    loDetail.Coac = Coac
    loDetail.CoacFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
    If loDetail.Find(moDatabase, 0) Then

      Do
        ' Test keys are resolved to names with the same test lookup as ReadSmplReqTest.
        TestConditions.Add(loDetail.Ndx, DatabaseSupport.FindTestDat(moDatabase, loDetail.Test).Name, loDetail.Cmp)
      Loop While loDetail.NextRec

    End If

    System.Runtime.InteropServices.Marshal.ReleaseComObject(loDetail)

  End Sub

  ''' <summary>
  ''' Value conditions are the only conditions with no resource lookup, storing Typ and Cmp as read.
  ''' </summary>
  Private Sub BuildSmplReqCoVal(ByVal Coac As Integer, ByVal ValueConditions As Requirement.ConditionalActionItem.ConditionValueItems)

    Dim loDetail As BelviMex.Interop.quameTo.SmplReqCoVal = New BelviMex.Interop.quameTo.SmplReqCoVal

    loDetail.Buffer = 1000
    loDetail.Coac = Coac
    loDetail.CoacFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
    If loDetail.Find(moDatabase, 0) Then

      Do
        ValueConditions.Add(loDetail.Ndx, loDetail.Typ, loDetail.Cmp)
      Loop While loDetail.NextRec

    End If

    System.Runtime.InteropServices.Marshal.ReleaseComObject(loDetail)

  End Sub

#End Region

End Class
End Namespace
