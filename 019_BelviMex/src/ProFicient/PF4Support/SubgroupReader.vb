' Reads one stored subgroup from a connected Database and turns it into an MDISubgroup object
' graph. Read takes either a subgroup number, which it resolves to a single SgrpInf record, or an
' SgrpInf record already found. It then runs the Build steps in a fixed order: header fields and
' lookups, test measurements, descriptors, comments, then component lots. Each step turns numeric
' keys into names through DatabaseSupport lookups that fill the shared ResourceBuffer, and adds to
' the MDISubgroup created in the first step. The first failure stops the chain and returns False,
' leaving StatusCode and StatusDescription for the caller; a supplied PartTest set filters test
' results and comments.
Imports BelviMex.Interop.quameTo
Imports BelviMex.IDEF.Toolkit
Imports BelviMex.IDEF.Toolkit.MDI

Namespace ProFicient.PF4Support

Public Class SubgroupReader
   ''' <summary>
   ''' Outcome of the last Read. scLostConnection replaces any other code when the connection check
   ''' fails while an error is being recorded.
   ''' </summary>
   Public Enum StatusCodes
      scNone
      scNoDatabase
      scNoConnection
      scSubgroupNotFound
      scInvalidSgrpInfObject
      scLostConnection
      scUnexpectedError
   End Enum

   ''' <summary>
   ''' Holds the result of the most recent Read; written by ValidateDatabase, CheckConnection, Read
   ''' and ErrorInformation.
   ''' </summary>
   Private menumStatatusCode As StatusCodes = StatusCodes.scNone
   Public ReadOnly Property StatusCode() As StatusCodes
      Get
         Return menumStatatusCode
      End Get
   End Property

   ''' <summary>
   ''' Name of the step that failed, as passed to ErrorInformation; cleared at the start of each
   ''' Read that finds a connected database.
   ''' </summary>
   Private mstrStatusDetails As String = ""
   Public ReadOnly Property StatusDescription() As String
      Get
         Return mstrStatusDetails
      End Get
   End Property

   ''' <summary>
   ''' Finds the subgroup by number with an equality condition, then hands the found record to the
   ''' overload that takes an object, which validates the database a second time. Returns False with
   ''' scSubgroupNotFound when no record matches.
   ''' </summary>
   Public Function Read(ByVal Sgrp As Integer) As Boolean
      If Not ValidateDatabase() Then
         Return False
      End If
      'use the unique index SgrpLib_0 to find the single record 09/15/2011
      Dim oSgrpInf As New SgrpInf
      oSgrpInf.Clear()
      oSgrpInf.Sgrp = Sgrp
      oSgrpInf.SgrpFlag = SQLFlagConstants.WhereEqual
      If Not oSgrpInf.Find(moDatabase, 0) Then
         Return ErrorInformation("SgrpInf.Find", StatusCodes.scSubgroupNotFound)
      End If
      Return Read(oSgrpInf)
   End Function

   ''' <summary>
   ''' Accepts the record as Object and checks its type at run time, so anything other than SgrpInf,
   ''' including Nothing, gives scInvalidSgrpInfObject. The Build steps must keep this order,
   ''' because BuildSgrpInf creates moMDISubgroup and the ResourceBuffer that the later steps write
   ''' into without checking.
   ''' </summary>
   Public Function Read(ByVal SgrpInf As Object) As Boolean
      If Not ValidateDatabase() Then
         Return False
      End If

      If Not (TypeOf SgrpInf Is SgrpInf) Then
         menumStatatusCode = StatusCodes.scInvalidSgrpInfObject
         Return False
      End If
      moSgrpInf = CType(SgrpInf, SgrpInf)

      If Not BuildSgrpInf() Then
         Return False
      End If
      If Not BuildSgrpTst() Then
         Return False
      End If
      If Not BuildSgrpDsc() Then
         Return False
      End If
      If Not BuildSgrpCmt() Then
         Return False
      End If
      If Not BuildComponentLots() Then
         Return False
      End If

      Return True
   End Function

   Private moDatabase As Database
   ''' <summary>
   ''' Exposed as Object but stored as Database, so the setter's cast throws InvalidCastException
   ''' for any other type. It must be set and connected before Read.
   ''' </summary>
   Public Property Database() As Object
      Get
         Return moDatabase
      End Get
      Set(ByVal value As Object)
         moDatabase = CType(value, Database)
      End Set
   End Property

   Private moPartTest As PartTest
   ''' <summary>
   ''' Optional part-test assignments used to filter test results and comments; Nothing or an empty
   ''' set turns filtering off.
   ''' </summary>
   Public Property PartTest() As Object
      Get
         Return moPartTest
      End Get
      Set(ByVal value As Object)
         moPartTest = CType(value, PartTest)
      End Set
   End Property

   ''' <summary>
   ''' Record sets for the subgroup being read; each is replaced on every Read and walked with
   ''' FirstRec and NextRec.
   ''' </summary>
   Private moSgrpInf As SgrpInf
   Private moSgrpTst As SgrpTst
   Private moSgrpLot As SgrpLot
   Private moSgrpDsc As SgrpDsc
   Private moSgrpCmt As SgrpCmt

   ''' <summary>
   ''' Shared lookup records filled by the DatabaseSupport Find...Buffer calls. Created on first use
   ''' here or in BuildSgrpInf, and kept across reads unless the caller replaces it.
   ''' </summary>
   Private moResourceBuffer As ResourceBuffer
   Public Property ResourceBuffer() As ResourceBuffer
      Get
         If moResourceBuffer Is Nothing Then
            moResourceBuffer = New ResourceBuffer()
         End If
         Return moResourceBuffer
      End Get
      Set(ByVal value As ResourceBuffer)
         moResourceBuffer = value
      End Set
   End Property

   Private moMDISubgroup As MDISubgroup
   ''' <summary>
   ''' Result of the last Read. A fresh object is built on each Read, so a Read that fails part way
   ''' can leave a partly filled graph here.
   ''' </summary>
   Public ReadOnly Property MDISubgroup() As MDISubgroup
      Get
         Return moMDISubgroup
      End Get
   End Property

   ''' <summary>
   ''' Creates a new MDISubgroup and copies the header fields. Part, part group, process and process
   ''' group are required, while revision, employee, job, lot and shift are resolved only when their
   ''' key is nonzero. Each group lookup reads its key from the record just found, so every pair
   ''' must run in this order.
   ''' </summary>
   Private Function BuildSgrpInf() As Boolean
      If moResourceBuffer Is Nothing Then
         moResourceBuffer = New ResourceBuffer()
      End If
      moMDISubgroup = New MDISubgroup()
      moMDISubgroup.DateTimeUTC = moSgrpInf.Sgtm
      moMDISubgroup.User = DatabaseSupport.ResolveEpid(moDatabase, moSgrpInf.User, moResourceBuffer.EmplInf)
      moMDISubgroup.Crtm = moSgrpInf.Crtm
      moMDISubgroup.Edtm = moSgrpInf.Edtm
      moMDISubgroup.Size = moSgrpInf.Sgsz
      ' Flag and Dsbl are cast straight to the enums; VB does not check the value, so a number
      ' outside the enum still casts.
      moMDISubgroup.State = CType(moSgrpInf.Flag, MDISubgroupStateTypes)
      moMDISubgroup.Status = CType(moSgrpInf.Dsbl, MDISubgroupStatusTypes)

      If Not DatabaseSupport.FindPartDatBuffer(moDatabase, moSgrpInf.Part, moResourceBuffer.PartDat) Then
         Return ErrorInformation("FindPartDatBuffer", StatusCodes.scUnexpectedError)
      End If
      moMDISubgroup.Part = moResourceBuffer.PartDat.Name

      If Not DatabaseSupport.FindPartGrpBuffer(moDatabase, moResourceBuffer.PartDat.Ptgp, moResourceBuffer.PartGrp) Then
         Return ErrorInformation("FindPartGrpBuffer", StatusCodes.scUnexpectedError)
      End If
      moMDISubgroup.PartGroup = moResourceBuffer.PartGrp.Name

      ' A zero key means no revision, and PartRevision is then left unset.
      If moSgrpInf.Ptrv <> 0 Then
         If Not DatabaseSupport.FindPartRevBuffer(moDatabase, moSgrpInf.Ptrv, moResourceBuffer.PartRev) Then
            Return ErrorInformation("FindPartRevBuffer", StatusCodes.scUnexpectedError)
         End If
         moMDISubgroup.PartRevision = moResourceBuffer.PartRev.Name
      End If

      If Not DatabaseSupport.FindPrcsDatBuffer(moDatabase, moSgrpInf.Prcs, moResourceBuffer.PrcsDat) Then
         Return ErrorInformation("FindPrcsDatBuffer", StatusCodes.scUnexpectedError)
      End If
      moMDISubgroup.Process = moResourceBuffer.PrcsDat.Name

      If Not DatabaseSupport.FindPrcsGrpBuffer(moDatabase, moResourceBuffer.PrcsDat.Prgp, moResourceBuffer.PrcsGrp) Then
         Return ErrorInformation("FindPrcsGrpBuffer", StatusCodes.scUnexpectedError)
      End If
      moMDISubgroup.ProcessGroup = moResourceBuffer.PrcsGrp.Name

      If moSgrpInf.Empl <> 0 Then
         If Not DatabaseSupport.FindEmplInfBuffer(moDatabase, moSgrpInf.Empl, moResourceBuffer.EmplInf) Then
            Return ErrorInformation("FindEmplInfBuffer", StatusCodes.scUnexpectedError)
         End If
         moMDISubgroup.Employee = moResourceBuffer.EmplInf.Epid
      End If

      ' The job group is looked up only inside this branch because its key comes from the job
      ' record.
      If moSgrpInf.Job <> 0 Then
         If Not DatabaseSupport.FindJobDatBuffer(moDatabase, moSgrpInf.Job, moResourceBuffer.JobDat) Then
            Return ErrorInformation("FindJobDatBuffer", StatusCodes.scUnexpectedError)
         End If
         moMDISubgroup.Job = moResourceBuffer.JobDat.Name

         If Not DatabaseSupport.FindJobGrpBuffer(moDatabase, moResourceBuffer.JobDat.Jbgp, moResourceBuffer.JobGrp) Then
            Return ErrorInformation("FindJobGrpBuffer", StatusCodes.scUnexpectedError)
         End If
         moMDISubgroup.JobGroup = moResourceBuffer.JobGrp.Name
      End If

      If moSgrpInf.Lot <> 0 Then
         If Not DatabaseSupport.FindPartLotBuffer(moDatabase, moSgrpInf.Lot, moResourceBuffer.PartLot) Then
            Return ErrorInformation("FindPartLotBuffer", StatusCodes.scUnexpectedError)
         End If
         moMDISubgroup.Lot = moResourceBuffer.PartLot.Name
      End If

      ' As with the job, the shift group key comes from the shift record, so both lookups depend
      ' on a nonzero Splt.
      If moSgrpInf.Splt <> 0 Then
         If Not DatabaseSupport.FindShftDatBuffer(moDatabase, moSgrpInf.Splt, moResourceBuffer.ShftDat) Then
            Return ErrorInformation("FindShftDatBuffer", StatusCodes.scUnexpectedError)
         End If
         moMDISubgroup.Shift = moResourceBuffer.ShftDat.Name

         If Not DatabaseSupport.FindShftGrpBuffer(moDatabase, moResourceBuffer.ShftDat.Shgp, moResourceBuffer.ShftGrp) Then
            Return ErrorInformation("FindShftGrpBuffer", StatusCodes.scUnexpectedError)
         End If
         moMDISubgroup.ShiftGroup = moResourceBuffer.ShftGrp.Name
      End If

      Return True
   End Function

   ''' <summary>
   ''' Loads the test results and optionally filters them. For each record it adds a characteristic,
   ''' a row keyed by Tsno and a measurement joining the two, resolving test, test group, defect
   ''' group, serial number and defect names along the way. An empty set leaves the subgroup without
   ''' measurements and still succeeds.
   ''' </summary>
   Private Function BuildSgrpTst() As Boolean
      Try
         moSgrpTst = DatabaseSupport.FindSgrpTst(moDatabase, moSgrpInf.Sgrp)
      Catch ex As Exception
         Return ErrorInformation("FindSgrpTst", StatusCodes.scUnexpectedError)
      End Try
      Try
         ' Filtering must follow the fetch, because FilterSgrpTst reads moSgrpTst and returns
         ' either that set or a new one.
         moSgrpTst = FilterSgrpTst()
      Catch ex As Exception
         Return ErrorInformation("FilterSgrpTst", StatusCodes.scUnexpectedError)
      End Try

      Dim nMeasurementType As Integer
      If moSgrpTst.FirstRec Then
         Do
            If Not DatabaseSupport.FindTestDatBuffer(moDatabase, moSgrpTst.Test, moResourceBuffer.TestDat) Then
               Return ErrorInformation("FindTestDat", StatusCodes.scUnexpectedError)
            End If

            If Not DatabaseSupport.FindTestGrpBuffer(moDatabase, moResourceBuffer.TestDat.Tsgp, moResourceBuffer.TestGrp) Then
               Return ErrorInformation("FindTestGrp", StatusCodes.scUnexpectedError)
            End If

            ' A test type of zero is treated as 1. For example, Typ 0 gives measurement type 1,
            ' and Typ 3 stays 3.
            nMeasurementType = CInt(IIf(moResourceBuffer.TestDat.Typ = 0, _
               1, moResourceBuffer.TestDat.Typ))

            Dim oColumn As MDICharacteristic = moMDISubgroup.Characteristics.Add(moResourceBuffer.TestGrp.Name, moResourceBuffer.TestDat.Name, CType(nMeasurementType, MDIMeasurementTypes), "", "")
            If moResourceBuffer.TestDat.Dfgp <> 0 Then
               If Not DatabaseSupport.FindDefGrpBuffer(moDatabase, moResourceBuffer.TestDat.Dfgp, moResourceBuffer.DefGrp) Then
                  Return ErrorInformation("FindDefGrp", StatusCodes.scUnexpectedError)
               End If
               oColumn.DefectGroup = moResourceBuffer.DefGrp.Name
            End If

            ' The row number comes from Tsno and the measurement's sub-number from Sbno, both
            ' widened to Long for the MDI collections.
            Dim oRow As MDIRow = moMDISubgroup.Rows.Add(CLng(moSgrpTst.Tsno), "")
            If moSgrpTst.Sn <> 0 Then
               If Not DatabaseSupport.FindPartSNBuffer(moDatabase, moSgrpTst.Sn, moResourceBuffer.PartSn) Then
                  Return ErrorInformation("FindPartSN", StatusCodes.scUnexpectedError)
               End If
               oRow.SerialNumber = moResourceBuffer.PartSn.Name
            End If

            Dim oMeasurement As MDIMeasurement = oRow.Measurements.Add(oColumn, moSgrpTst.Val, "", CLng(moSgrpTst.Sbno))

            If moSgrpTst.Def <> 0 Then
               If Not DatabaseSupport.FindDefDatBuffer(moDatabase, moSgrpTst.Def, moResourceBuffer.DefDat) Then
                  Return ErrorInformation("FindDefDat", StatusCodes.scUnexpectedError)
               End If
               oMeasurement.Defect = moResourceBuffer.DefDat.Name
            End If
         Loop While moSgrpTst.NextRec
      End If

      Return True
   End Function

   ''' <summary>
   ''' Adds each descriptor as a group and name pair. A zero Tsno attaches it to the subgroup
   ''' itself, and any other value attaches it to the row for that Tsno. Relies on BuildSgrpInf
   ''' having created moMDISubgroup and moResourceBuffer.
   ''' </summary>
   Private Function BuildSgrpDsc() As Boolean
      Dim strDescDat As String
      Try
         moSgrpDsc = DatabaseSupport.FindSgrpDsc(moDatabase, moSgrpInf.Sgrp)
      Catch ex As Exception
         Return ErrorInformation("FindSgrpDsc", StatusCodes.scUnexpectedError)
      End Try

      If Not moSgrpDsc.FirstRec Then
         Return True
      End If

      Do
         If Not DatabaseSupport.FindDescDatBuffer(moDatabase, moSgrpDsc.Desc, moResourceBuffer.DescDat) Then
            Return ErrorInformation("FindDescDat", StatusCodes.scUnexpectedError)
         End If

         strDescDat = moResourceBuffer.DescDat.Name
         If Not DatabaseSupport.FindDescGrpBuffer(moDatabase, moResourceBuffer.DescDat.Dsgp, moResourceBuffer.DescGrp) Then
            Return ErrorInformation("FindDescGrp", StatusCodes.scUnexpectedError)
         End If
         Dim strDescGrp As String = moResourceBuffer.DescGrp.Name

         ' A Tsno of 0 marks a descriptor for the whole subgroup rather than for one row.
         If moSgrpDsc.Tsno = 0 Then
            Try
               moMDISubgroup.Descriptors.Add(strDescGrp, strDescDat)
            Catch ex As Exception
               Return ErrorInformation("MDISubgroup.Descriptors.Add", StatusCodes.scUnexpectedError)
            End Try
         Else
            Try
               Dim oRow As MDIRow = moMDISubgroup.Rows.Add(CLng(moSgrpDsc.Tsno), "")
               oRow.Descriptors.Add(strDescGrp, strDescDat)
            Catch ex As Exception
               Return ErrorInformation("MDIRow.Descriptors.Add", StatusCodes.scUnexpectedError)
            End Try
         End If
      Loop While moSgrpDsc.NextRec

      Return True
   End Function

   ''' <summary>
   ''' Adds one component for each lot linked to the subgroup, named by part group, part and lot. It
   ''' passes the same PartLot, PartDat and PartGrp buffers that BuildSgrpInf used for the
   ''' subgroup's own part.
   ''' </summary>
   Private Function BuildComponentLots() As Boolean
      Try
         moSgrpLot = DatabaseSupport.FindSgrpLot(moDatabase, moSgrpInf.Sgrp)
      Catch ex As Exception
         Return ErrorInformation("FindSgrpLot", StatusCodes.scUnexpectedError)
      End Try

      If Not moSgrpLot.FirstRec Then
         Return True
      End If

      Do
         If Not DatabaseSupport.FindPartLotBuffer(moDatabase, moSgrpLot.Clot, moResourceBuffer.PartLot) Then
            Return ErrorInformation("BuildComponentLots.FindPartLot", StatusCodes.scUnexpectedError)
         End If

         If Not DatabaseSupport.FindPartDatBuffer(moDatabase, moResourceBuffer.PartLot.Part, moResourceBuffer.PartDat) Then
            Return ErrorInformation("BuildComponentLots.FindPartDat", StatusCodes.scUnexpectedError)
         End If

         If Not DatabaseSupport.FindPartGrpBuffer(moDatabase, moResourceBuffer.PartDat.Ptgp, moResourceBuffer.PartGrp) Then
            Return ErrorInformation("BuildComponentLots.FindPartGrp", StatusCodes.scUnexpectedError)
         End If

         moMDISubgroup.Components.Add(moResourceBuffer.PartGrp.Name, moResourceBuffer.PartDat.Name, moResourceBuffer.PartLot.Name)
      Loop While moSgrpLot.NextRec

      Return True
   End Function

    ''' <summary>
    ''' Loads the comments and filters them. Each comment is added with the Index of its
    ''' characteristic, or 0 for a subgroup-level comment, together with Tsno, the note text, the
    ''' creation time converted with ToLocalTime and the employee key as stored.
    ''' </summary>
    Private Function BuildSgrpCmt() As Boolean
        Dim oTest As MDICharacteristic
        Try
            moSgrpCmt = DatabaseSupport.FindSgrpCmt(moDatabase, moSgrpInf.Sgrp)
        Catch ex As Exception
            Return ErrorInformation("FindSgrpCmt", StatusCodes.scUnexpectedError)
        End Try

        Try
            moSgrpCmt = FilterSgrpCmt()
        Catch ex As Exception
            Return ErrorInformation("FilterSgrpCmt", StatusCodes.scUnexpectedError)
        End Try

        If moSgrpCmt.FirstRec Then
            Do
                Dim nTestID As Long
                Dim nTestStep As Long
                If moSgrpCmt.Test <> 0 Then
                    ' PF4 vers 8.0 changed from Nothing to 0.  Test value of 0 means comment is associated to the Subgroup, not a specific test result. 07/15/2011
                    If Not DatabaseSupport.FindTestDatBuffer(moDatabase, moSgrpCmt.Test, moResourceBuffer.TestDat) Then
                        Return ErrorInformation("FindTestDat", StatusCodes.scUnexpectedError)
                    End If
                    If Not DatabaseSupport.FindTestGrpBuffer(moDatabase, moResourceBuffer.TestDat.Tsgp, moResourceBuffer.TestGrp) Then
                        Return ErrorInformation("FindTestGrp", StatusCodes.scUnexpectedError)
                    End If
                    Dim nMeasurementType = CInt(IIf(moResourceBuffer.TestDat.Typ = 0, 1, moResourceBuffer.TestDat.Typ))
                    ' The comment's test is added to Characteristics too, and the returned
                    ' characteristic's Index is what links the comment to it.
                    oTest = moMDISubgroup.Characteristics.Add(moResourceBuffer.TestGrp.Name, moResourceBuffer.TestDat.Name, CType(nMeasurementType, MDIMeasurementTypes), "", "")
                    nTestID = oTest.Index
                Else
                    nTestID = 0 ' This value signifies the comment is attached to the Subgroup, not a specific measurement
                End If
                nTestStep = moSgrpCmt.Tsno
                moMDISubgroup.Comments.Add(nTestID, nTestStep, moSgrpCmt.Note, moSgrpCmt.Crtm.ToLocalTime, moSgrpCmt.Empl)
            Loop While moSgrpCmt.NextRec
        End If

        Return True
    End Function

   ''' <summary>
   ''' Runs at the start of both Read overloads. No database gives scNoDatabase and a disconnected
   ''' one gives scNoConnection; only after both checks pass are the status and details cleared,
   ''' before the live check in CheckConnection.
   ''' </summary>
   Private Function ValidateDatabase() As Boolean
      If moDatabase Is Nothing Then
         menumStatatusCode = StatusCodes.scNoDatabase
         Return False
      End If
      If Not moDatabase.IsConnected Then
         menumStatatusCode = StatusCodes.scNoConnection
         Return False
      End If

      menumStatatusCode = StatusCodes.scNone
      mstrStatusDetails = ""

      Return CheckConnection()
   End Function

   Private Function CheckConnection() As Boolean
      ' The database's CheckConnection(False) decides, and a failure sets scLostConnection.
      ' ErrorInformation also calls this method to tell a dropped connection apart from an
      ' ordinary lookup failure.
      If Not moDatabase.CheckConnection(False) Then
         menumStatatusCode = StatusCodes.scLostConnection
         Return False
      End If
      Return True
   End Function

   ''' <summary>
   ''' Keeps a test result only when some PartTest record has the subgroup's part and the result's
   ''' test, copying each match into a new SgrpTst. For example, with part 5, results for tests 10
   ''' and 11, and assignments (5,10) and (6,11), only test 10 is kept. With no matching assignment
   ''' the new set is empty; Nothing or an empty PartTest returns the original set unchanged.
   ''' </summary>
   Private Function FilterSgrpTst() As SgrpTst
      Dim oNewSgrp As SgrpTst
      If moPartTest Is Nothing OrElse moPartTest.CountRec = 0 Then
         Return moSgrpTst
      End If
      'fix for defect 363
      'The end user log show some pass through the unfiltered test results even though they are linked to a part test assignment
      'Example : SELECT COUNT(*) FROM PartTest -- 45460
      'select count(*) from SgrpTst where test in ( select test from PartTest where part in ( select part from PartLot where lot in ( select lot from SgrpLot ) -- 11114
      'select count(*) from SgrpTst where test in ( select test from PartTest ) -- 42715
      'If there are no test results for this subgroup then just return.
      If Not moSgrpTst.FirstRec Then
         Return moSgrpTst
      End If

      ' The inner loop starts moPartTest again with FirstRec for every result, so the scan takes
      ' results times assignments steps.
      oNewSgrp = CType(New SgrpTst(), SgrpTst)
      Do
         ' First, find out if Part Test Assignments are even needed for this subgroup assignment
         If Not moPartTest.FirstRec Then
            Return moSgrpTst
         End If
         Do
            If moPartTest.Part = moSgrpInf.Part AndAlso moPartTest.Test = moSgrpTst.Test Then
               ' Part Test Assignment found
               oNewSgrp.AddRec(moSgrpTst)
               Exit Do
            End If
         Loop While moPartTest.NextRec
      Loop While moSgrpTst.NextRec

      Return CType(oNewSgrp, SgrpTst)
   End Function

    ''' <summary>
    ''' Uses the same matching as FilterSgrpTst, except that a comment with Test 0 is kept whatever
    ''' the assignments, because it belongs to the subgroup rather than to one test.
    ''' </summary>
    Private Function FilterSgrpCmt() As SgrpCmt
        Dim oNewSgrp As SgrpCmt

        If moPartTest Is Nothing OrElse moPartTest.CountRec = 0 Then
            Return moSgrpCmt
        End If

        'fix for defect 363
        'The end user log show some pass through the unfiltered test results even though they are linked to a part test assignment
        'Example : SELECT COUNT(*) FROM PartTest -- 45460
        'select count(*) from SgrpCmt where test in ( select test from PartTest where part in ( select part from PartLot where lot in ( select lot from SgrpLot ) -- 11114
        'select count(*) from SgrpCmt where test in ( select test from PartTest ) -- 42715
        'If there are no comments for this subgroup then just return.
        If Not moSgrpCmt.FirstRec Then
            Return moSgrpCmt
        End If

        oNewSgrp = CType(New SgrpCmt(), SgrpCmt)

        Do
            ' First, find out if Part Test Assignments are even needed for this subgroup assignment
            If Not moPartTest.FirstRec Then
                Return moSgrpCmt
            End If
            Do
                If moSgrpCmt.Test = 0 OrElse (moPartTest.Part = moSgrpInf.Part AndAlso moPartTest.Test = moSgrpCmt.Test) Then
                    ' Part Test Assignment found 
                    ' Comments can be directly associated with the Subgroup (regardless of test relationship), 
                    ' so in the absence of test id, we skip past the Part Test association and convert the data.
                    oNewSgrp.AddRec(moSgrpCmt)
                    Exit Do
                End If
            Loop While moPartTest.NextRec
        Loop While moSgrpCmt.NextRec

        Return CType(oNewSgrp, SgrpCmt)
    End Function

   ''' <summary>
   ''' Records the failing step name and status, then returns False so that callers can write Return
   ''' ErrorInformation(...). A failed connection check replaces the given code with
   ''' scLostConnection.
   ''' </summary>
   Private Function ErrorInformation(ByVal Details As String, ByVal StatusCode As StatusCodes) As Boolean
      mstrStatusDetails = Details
      menumStatatusCode = CType(IIf(Not (CheckConnection()), StatusCodes.scLostConnection, StatusCode), StatusCodes)
      Return False
   End Function
End Class

End Namespace
