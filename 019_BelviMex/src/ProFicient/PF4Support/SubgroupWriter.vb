' Writes one subgroup of measurement data, taken from an MDISubgroup, into a database through COM
' interop record objects. Save first checks the connection and then builds in-memory record sets:
' the SgrpInf header, SgrpTst values, SgrpDsc descriptors, SgrpLot component lots, SgrpCmt
' comments and SpecLim limits. While building, every name is turned into a database ID by a
' Resolve function, which tries a per-instance Buffer cache, then a Find, and adds the row when it
' is missing. Only after every build step succeeds is the header inserted, its Sgrp stamped onto
' each child record and the children inserted; the header is deleted again if a child insert
' fails. Failures the code checks for are reported as a False result plus ErrorCode and
' ErrorDescription.
Namespace ProFicient.PF4Support

  ''' <summary>
  ''' Set Database to a connected database object before calling Save. One instance can save many
  ''' subgroups in turn and reuses its name-to-ID caches between them; Dispose releases those
  ''' caches.
  ''' </summary>
  Public Class SubgroupWriter : Implements IDisposable


    ''' <summary>
    ''' Values exposed through ErrorCode, each paired with a fixed text in ErrorDescription;
    ''' SGEC_None is what a successful Save leaves.
    ''' </summary>
    Public Enum SubgroupWriterErrorCodes
      SGEC_None = 0
      SGEC_NoDatabase = 1
      SGEC_NoConnection = 2
      SGEC_LostConnection = 3
      SGEC_NoPartDat = 4
      SGEC_NoPrcsDat = 5
      SGEC_NoTestDat = 6
      SGEC_NoDefGrp = 7
      SGEC_NoDsgpDat = 8
      SGEC_NoDescDat = 9
      SGEC_AddPartGrpError = 10
      SGEC_AddPartDatError = 11
      SGEC_AddPrcsGrpError = 12
      SGEC_AddPrcsDatError = 13
      SGEC_AddJobDatError = 14
      SGEC_AddJobGrpError = 15
      SGEC_AddPartLotError = 16
      SGEC_AddShftDatError = 17
      SGEC_AddShftGrpError = 18
      SGEC_AddEmplInfError = 19
      SGEC_AddTestGrpError = 20
      SGEC_AddDefGrpError = 21
      SGEC_AddTestDatError = 22
      SGEC_AddDefDatError = 23
      SGEC_AddPartSnError = 24
      SGEC_AddDescGrpError = 25
      SGEC_AddDescDatError = 26
      SGEC_NoCharacteristicIndex = 27
      SGEC_DuplicateSubgroupDescriptor = 28
      SGEC_DuplicatePieceDescriptor = 29
      SGEC_DuplicateCharacteristic = 30
      SGEC_DuplicateComponentLot = 31
      SGEC_SaveSgrpInfError = 32
      SGEC_SaveSgrpTstError = 33
      SGEC_SaveSgrpDscError = 34
      SGEC_SaveSgrpLotError = 35
      SGEC_SaveSgrpCmtError = 36
      SGEC_AddPartRevError = 37
    End Enum

#Region " SubgroupWriter Members "


#Region "Private Variables"

    ''' <summary>
    ''' Record sets for the current subgroup. InitializeObjects recreates them empty at the start of
    ''' every Save, the Build functions fill them, the Save functions write them, and the read-only
    ''' SgrpInf, SgrpTst, SgrpDsc, SgrpLot and SgrpCmt properties expose them.
    ''' </summary>
    Dim moSgrpInf As BelviMex.Interop.quameTo.SgrpInf
    Dim moSgrpTst As BelviMex.Interop.quameTo.SgrpTst
    Dim moSgrpDsc As BelviMex.Interop.quameTo.SgrpDsc
    Dim moSgrpLot As BelviMex.Interop.quameTo.SgrpLot
    Dim moSgrpCmt As BelviMex.Interop.quameTo.SgrpCmt

    ''' <summary>
    ''' Spec limit records for the current subgroup. The field is Nothing until BuildSpecLim meets a
    ''' characteristic with at least one limit or target, and InitializeObjects resets it to
    ''' Nothing; SaveSpecLim treats Nothing as nothing to write.
    ''' </summary>
    Dim moSpecLim As BelviMex.Interop.quameTo.SpecLim

    ''' <summary>
    ''' Name-to-ID caches, one per lookup table, created with the writer and kept across Save calls.
    ''' Each Resolve function checks its cache with Id(name, key) before querying the database and
    ''' stores new entries with AddItem(name, id, key), where key is 0, a part ID or a group ID
    ''' depending on the table.
    ''' </summary>
    Dim moPartDatBuffer As New BelviMex.Interop.quameTo.Buffer
    Dim moJobDatBuffer As New BelviMex.Interop.quameTo.Buffer
    Dim moPartLotBuffer As New BelviMex.Interop.quameTo.Buffer
    Dim moPartRevBuffer As New BelviMex.Interop.quameTo.Buffer
    Dim moEmplInfBuffer As New BelviMex.Interop.quameTo.Buffer
    Dim moShftDatBuffer As New BelviMex.Interop.quameTo.Buffer
    ''' <summary>
    ''' For this cache the third AddItem value is the test's defect group ID, which BuildSgrpTst
    ''' reads back through ExtID keyed by the test ID.
    ''' </summary>
    Dim moTestDatBuffer As New BelviMex.Interop.quameTo.Buffer
    Dim moDefDatBuffer As New BelviMex.Interop.quameTo.Buffer
    Dim moPartSnBuffer As New BelviMex.Interop.quameTo.Buffer
    Dim moDescDatBuffer As New BelviMex.Interop.quameTo.Buffer
    Dim moPartGrpBuffer As New BelviMex.Interop.quameTo.Buffer
    Dim moPrcsGrpBuffer As New BelviMex.Interop.quameTo.Buffer
    Dim moJobGrpBuffer As New BelviMex.Interop.quameTo.Buffer
    Dim moShftGrpBuffer As New BelviMex.Interop.quameTo.Buffer
    Dim moTestGrpBuffer As New BelviMex.Interop.quameTo.Buffer
    Dim moDefGrpBuffer As New BelviMex.Interop.quameTo.Buffer
    Dim moDescGrpBuffer As New BelviMex.Interop.quameTo.Buffer

    Dim moPrcsDatBuffer As New BelviMex.Interop.quameTo.Buffer

    ''' <summary>
    ''' Spec limit link options. When one is set, BuildSpecLim copies the subgroup's Job, Lot or
    ''' Process ID into each SpecLim record, so SaveSpecLim's WhereEqual lookup also matches on that
    ''' field; when it is clear, that field is not set by BuildSpecLim.
    ''' </summary>
    Dim mboolSpecLimLinkJob As Boolean
    Dim mboolSpecLimLinkLot As Boolean
    Dim mboolSpecLimLinkPrcs As Boolean
    ''' <summary>
    ''' When False, SaveSpecLim only adds limit rows that do not exist yet and never edits a row it
    ''' finds; the default is True.
    ''' </summary>
    Dim mboolSpecLimAllowUpdates As Boolean = True

    ''' <summary>
    ''' Connection used by every Find, Add, Edit and Delete in this class; it is assigned through
    ''' the Object-typed Database property.
    ''' </summary>
    Dim moDatabase As BelviMex.Interop.quameTo.Database
    ''' <summary>
    ''' Last failure reason. Save resets it to SGEC_None at its start, and the failing checks and
    ''' Resolve functions set it. Resolvers that fail set it and return 0, so the Build function
    ''' that called them only has to return False.
    ''' </summary>
    Dim menumErrorCode As SubgroupWriterErrorCodes
#End Region


#Region "Public Properties"

    ''' <summary>
    ''' Although the property is typed Object, the setter converts the value to the interop Database
    ''' type, so assigning an object of another type fails with an invalid cast at the moment of
    ''' assignment.
    ''' </summary>
    Public Property Database() As Object
      Get
        Return moDatabase
      End Get
      Set(ByVal value As Object)
        moDatabase = value
      End Set
    End Property
    Public ReadOnly Property ErrorCode() As SubgroupWriterErrorCodes
      Get
        Return menumErrorCode
      End Get
    End Property
    Public ReadOnly Property ErrorDescription() As String
      Get
        ' Maps every enum value to fixed text. A value outside the enum falls to Case Else; for
        ' example, code 99 gives "Unknown Error (99)".
        Select Case menumErrorCode
          Case SubgroupWriterErrorCodes.SGEC_None
            Return "No Error Encountered"
          Case SubgroupWriterErrorCodes.SGEC_NoDatabase
            Return "Invalid Database Object"
          Case SubgroupWriterErrorCodes.SGEC_NoConnection
            Return "No Database Connection"
          Case SubgroupWriterErrorCodes.SGEC_LostConnection
            Return "Lost Database Connection"
          Case SubgroupWriterErrorCodes.SGEC_NoPartDat
            Return "No PartDat Specified"
          Case SubgroupWriterErrorCodes.SGEC_NoPrcsDat
            Return "No PrcsDat Specified"
          Case SubgroupWriterErrorCodes.SGEC_NoTestDat
            Return "No TestDat Specified"
          Case SubgroupWriterErrorCodes.SGEC_NoDefGrp
            Return "No DefGrp Specified"
          Case SubgroupWriterErrorCodes.SGEC_NoDsgpDat
            Return "No DsgpDat Specified"
          Case SubgroupWriterErrorCodes.SGEC_NoDescDat
            Return "No DescDat Specified"
          Case SubgroupWriterErrorCodes.SGEC_AddPartGrpError
            Return "Unable to Add PartGrp"
          Case SubgroupWriterErrorCodes.SGEC_AddPartDatError
            Return "Unable to Add PartDat"
          Case SubgroupWriterErrorCodes.SGEC_AddPrcsGrpError
            Return "Unable to save PrcsGrp"
          Case SubgroupWriterErrorCodes.SGEC_AddPrcsDatError
            Return "Unable to Save PrcsDat"
          Case SubgroupWriterErrorCodes.SGEC_AddJobDatError
            Return "Unable to Add JobDat"
          Case SubgroupWriterErrorCodes.SGEC_AddJobGrpError
            Return "Unable to Add JobGrp"
          Case SubgroupWriterErrorCodes.SGEC_AddPartLotError
            Return "Unable to Add PartLot"
          Case SubgroupWriterErrorCodes.SGEC_AddPartRevError
            Return "Unable to Add PartRev"
          Case SubgroupWriterErrorCodes.SGEC_AddShftDatError
            Return "Unable to Add ShftDat"
          Case SubgroupWriterErrorCodes.SGEC_AddShftGrpError
            Return "Unable to Add ShftGrp"
          Case SubgroupWriterErrorCodes.SGEC_AddEmplInfError
            Return "Unable to Add EmplInf"
          Case SubgroupWriterErrorCodes.SGEC_AddTestGrpError
            Return "Unable to Add TestGrp"
          Case SubgroupWriterErrorCodes.SGEC_AddDefGrpError
            Return "Unable to Add DefGrp"
          Case SubgroupWriterErrorCodes.SGEC_AddTestDatError
            Return "Unable to Add TestDat"
          Case SubgroupWriterErrorCodes.SGEC_AddDefDatError
            Return "Unable to Add DefDat"
          Case SubgroupWriterErrorCodes.SGEC_AddPartSnError
            Return "Unable to Add PartSn"
          Case SubgroupWriterErrorCodes.SGEC_AddDescGrpError
            Return "Unable to Add DescGrp"
          Case SubgroupWriterErrorCodes.SGEC_AddDescDatError
            Return "Unable to Add DescDat"
          Case SubgroupWriterErrorCodes.SGEC_NoCharacteristicIndex
            Return "No Characteristic for the Measurement.CharacteristicIndex"
          Case SubgroupWriterErrorCodes.SGEC_DuplicateSubgroupDescriptor
            Return "Duplicate Subgroup"
          Case SubgroupWriterErrorCodes.SGEC_DuplicatePieceDescriptor
            Return "Duplicate Piece"
          Case SubgroupWriterErrorCodes.SGEC_DuplicateCharacteristic
            Return "Duplicate Test Name in Characteristic"
          Case SubgroupWriterErrorCodes.SGEC_DuplicateComponentLot
            Return "Duplicate Component Lot"
          Case SubgroupWriterErrorCodes.SGEC_SaveSgrpInfError
            Return "SgrpInf.Add failed"
          Case SubgroupWriterErrorCodes.SGEC_SaveSgrpTstError
            Return "SgrpTst.Add failed"
          Case SubgroupWriterErrorCodes.SGEC_SaveSgrpDscError
            Return "SgrpDsc.Add failed"
          Case SubgroupWriterErrorCodes.SGEC_SaveSgrpLotError
            Return "SgrpLot.Add failed"
          Case SubgroupWriterErrorCodes.SGEC_SaveSgrpCmtError
            Return "SgrpCmt.Add failed"
          Case Else
            Return "Unknown Error (" & CInt(menumErrorCode) & ")"
        End Select
      End Get
    End Property
    Public Property SpecLimAllowUpdates() As Boolean
      Get
        Return mboolSpecLimAllowUpdates
      End Get
      Set(ByVal value As Boolean)
        mboolSpecLimAllowUpdates = value
      End Set
    End Property
    ''' <summary>
    ''' Exposes mboolSpecLimLinkPrcs. Only BuildSpecLim reads it, so a change takes effect at the
    ''' next Save.
    ''' </summary>
    Public Property SpecLimLinkProcess() As Boolean
      Get
        Return mboolSpecLimLinkPrcs
      End Get
      Set(ByVal value As Boolean)
        mboolSpecLimLinkPrcs = value
      End Set
    End Property
    Public Property SpecLimLinkJob() As Boolean
      Get
        Return mboolSpecLimLinkJob
      End Get
      Set(ByVal value As Boolean)
        mboolSpecLimLinkJob = value
      End Set
    End Property
    Public Property SpecLimLinkLot() As Boolean
      Get
        Return mboolSpecLimLinkLot
      End Get
      Set(ByVal value As Boolean)
        mboolSpecLimLinkLot = value
      End Set
    End Property

    ''' <summary>
    ''' Header record set built by the most recent Save, or Nothing before the first one. Its Sgrp
    ''' is the value that was stamped onto the child records.
    ''' </summary>
    Public ReadOnly Property SgrpInf() As Object
      Get
        Return moSgrpInf
      End Get
    End Property
    Public ReadOnly Property SgrpTst() As Object
      Get
        Return moSgrpTst
      End Get
    End Property
    Public ReadOnly Property SgrpDsc() As Object
      Get
        Return moSgrpDsc
      End Get
    End Property
    Public ReadOnly Property SgrpLot() As Object
      Get
        Return moSgrpLot
      End Get
    End Property
    Public ReadOnly Property SgrpCmt() As Object
      Get
        Return moSgrpCmt
      End Get
    End Property

#End Region


    ''' <summary>
    ''' Returns True only when every build and insert step succeeds; on False, ErrorCode says why.
    ''' Lookup rows such as parts, tests or groups may already have been added during the build
    ''' phase even when Save later returns False, because the resolvers insert missing names as they
    ''' go.
    ''' </summary>
    Public Function Save(ByVal MDISubgroup As IDEF.Toolkit.MDI.MDISubgroup) As Boolean

      ' Runs first so that records left over from a previous Save are released and replaced by
      ' empty sets before anything is built or inserted.
      InitializeObjects()
      menumErrorCode = SubgroupWriterErrorCodes.SGEC_None

      'Reference:
      ' Part             IN->
      ' PartRevision     IN->
      ' Lot              IN->
      ' Job              IN->
      ' ProcessGroup     IN->
      ' Process          IN->
      ' Shift            IN->
      ' ShiftGroup       IN->
      ' Employee         IN->
      ' StartLimits      IN->
      ' EndLimits        IN->
      ' DateTimeUTC      IN->
      ' Comments         IN->  
      ' ExcludeReason    IN->
      ' CharacteristicTargets    (TST)
      ' Octaves          IN->   (no longer used; replaced by Time)
      ' DescriptorItems  IN->   (DSC)
      ' DescriptorValues IN->   (DSC)
      ' SubgroupSize     IN->
      ' Piece            IN->   (SerialNumber)
      ' PieceValues      IN->   (TST)
      ' Flag             IN->
      ' Dsbl             IN->
      'Size = 16  (DSC.Ver 1.1)

      If ValidateDatabase() = False Then Return False
      ' The build order matters. BuildSgrpInf resolves Part, Job, Lot, Prcs, Empl and Sgtm, which
      ' BuildSgrpTst, BuildSgrpCmt and BuildSpecLim read afterwards. BuildSgrpTst fills the
      ' TestDat cache, so the later test lookups in BuildSgrpCmt and BuildSpecLim normally hit
      ' that cache.
      If BuildSgrpInf(MDISubgroup) = False Then Return False
      If BuildSgrpTst(MDISubgroup) = False Then Return False
      If BuildSgrpDsc(MDISubgroup) = False Then Return False
      If BuildSgrpLot(MDISubgroup) = False Then Return False
      If BuildSgrpCmt(MDISubgroup) = False Then Return False
      If BuildSpecLim(MDISubgroup) = False Then Return False

      ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      ' Insert data into database
      ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      menumErrorCode = SubgroupWriterErrorCodes.SGEC_None
      ' Creation and edit times default to the current UTC time. A subgroup value later than
      ' 1970-01-01 replaces each of them, so an unset Date, whose default is the type's minimum,
      ' keeps the current time.
      moSgrpInf.Crtm = Now.ToUniversalTime
      moSgrpInf.CrtmFlag = InterOp.quameTo.SQLFlagConstants.UpdateField
      moSgrpInf.Edtm = Now.ToUniversalTime
      moSgrpInf.EdtmFlag = InterOp.quameTo.SQLFlagConstants.UpdateField
      If MDISubgroup.Crtm > #1/1/1970# Then
        moSgrpInf.Crtm = MDISubgroup.Crtm
      End If
      If MDISubgroup.Edtm > #1/1/1970# Then
        moSgrpInf.Edtm = MDISubgroup.Edtm
      End If
      ' A non-blank User name is turned into an ID by DatabaseSupport.FindAddEmplBuffer, and
      ' UserFlag is raised only when that ID is positive.
      If MDISubgroup.User.Length > 0 Then
        moSgrpInf.User = PF4Support.DatabaseSupport.FindAddEmplBuffer(moDatabase, MDISubgroup.User, Nothing)
        If moSgrpInf.User > 0 Then
          moSgrpInf.UserFlag = InterOp.quameTo.SQLFlagConstants.UpdateField
        End If
      End If

      ' SaveSgrpInf must run before the other inserts: each child Save function copies
      ' moSgrpInf.Sgrp onto its records, and if its own insert fails it deletes the header again
      ' through DeleteSgrpInf.
      If SaveSgrpInf() = False Then Return False
      If SaveSgrpTst() = False Then Return False
      If SaveSgrpDsc() = False Then Return False
      If SaveSgrpLot() = False Then Return False
      If SaveSgrpCmt() = False Then Return False
      If SaveSpecLim() = False Then Return False


      Return True

    End Function

    ''' <summary>
    ''' Releases the COM record sets from the previous Save and creates empty ones, so each Save
    ''' starts from clean sets. The lookup caches are left alone and keep their entries. moSpecLim
    ''' is only released and set to Nothing; BuildSpecLim creates it again when it needs one.
    ''' </summary>
    Private Sub InitializeObjects()
      ' Initialize objects for insert
      If moSgrpInf IsNot Nothing Then
        Runtime.InteropServices.Marshal.ReleaseComObject(moSgrpInf)
      End If
      moSgrpInf = New InterOp.quameTo.SgrpInf : moSgrpInf.Clear()

      If moSgrpTst IsNot Nothing Then
        Runtime.InteropServices.Marshal.ReleaseComObject(moSgrpTst)
      End If
      moSgrpTst = New InterOp.quameTo.SgrpTst : moSgrpTst.Clear()

      If moSgrpDsc IsNot Nothing Then
        Runtime.InteropServices.Marshal.ReleaseComObject(moSgrpDsc)
      End If
      moSgrpDsc = New InterOp.quameTo.SgrpDsc : moSgrpDsc.Clear()

      If moSgrpLot IsNot Nothing Then
        Runtime.InteropServices.Marshal.ReleaseComObject(moSgrpLot)
      End If
      moSgrpLot = New InterOp.quameTo.SgrpLot : moSgrpLot.Clear()

      If moSgrpCmt IsNot Nothing Then
        Runtime.InteropServices.Marshal.ReleaseComObject(moSgrpCmt)
      End If
      moSgrpCmt = New InterOp.quameTo.SgrpCmt : moSgrpCmt.Clear()

      If moSpecLim IsNot Nothing Then
        Runtime.InteropServices.Marshal.ReleaseComObject(moSpecLim) : moSpecLim = Nothing
      End If

    End Sub

    ''' <summary>
    ''' Runs three checks in order: a database object is set, it reports IsConnected, and
    ''' CheckConnection(False) succeeds. The first check that fails chooses the error code.
    ''' </summary>
    Private Function ValidateDatabase() As Boolean

      If moDatabase Is Nothing Then
        menumErrorCode = SubgroupWriterErrorCodes.SGEC_NoDatabase
        Return False
      End If
      If moDatabase.IsConnected = False Then
        menumErrorCode = SubgroupWriterErrorCodes.SGEC_NoConnection
        Return False
      End If
      If moDatabase.CheckConnection(False) = False Then
        menumErrorCode = SubgroupWriterErrorCodes.SGEC_LostConnection
        Return False
      End If

      Return True

    End Function

    ''' <summary>
    ''' Inserts the header with NoAutomaticDate, which goes with the explicit Crtm and Edtm values
    ''' that Save sets just before this call.
    ''' </summary>
    Private Function SaveSgrpInf() As Boolean

      If moSgrpInf.Add(moDatabase, InterOp.quameTo.DatabaseAddConstants.NoAutomaticDate) = False Then
        menumErrorCode = SubgroupWriterErrorCodes.SGEC_SaveSgrpInfError
        Return False
      End If

      Return True

    End Function

    ''' <summary>
    ''' Walks each record collected by BuildSpecLim and either adds it or merges it into the
    ''' existing row that has the same Part, Prcs, Test, Job and Lot. Every path shown returns True,
    ''' including the case where there is nothing to write.
    ''' </summary>
    Private Function SaveSpecLim() As Object
      Dim filterSpecLim As InterOp.quameTo.SpecLim
      Dim boolUpdate As Boolean
      Dim intIndex As Integer
      If moSpecLim Is Nothing Then Return True
      If moSpecLim.FirstRec = False Then Return True
      'Load what we would like to see in the database
      Do
        ' A fresh filter is built for each record. AddRec loads the current moSpecLim record into
        ' it, and the five key flags make Find match on all of them, including key fields that
        ' BuildSpecLim left unset because a link option was off.
        filterSpecLim = New InterOp.quameTo.SpecLim
        filterSpecLim.AddRec(moSpecLim)
        filterSpecLim.PartFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
        filterSpecLim.PrcsFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
        filterSpecLim.TestFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
        filterSpecLim.JobFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
        filterSpecLim.LotFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
        If filterSpecLim.Find(moDatabase, 0) = True Then
          ' With updates disallowed, a matching row is left untouched and nothing is added for
          ' this record.
          If mboolSpecLimAllowUpdates = True Then
            'Update a SpecLimRec that already exists 
            intIndex = 0
            boolUpdate = False
            'Make sure the filterSpecLim record exists in the database
            '(Tricky when the filterSpecLim is displayed in controls,
            ' check to be sure the user hasn't accidently changed one of the keys
            ' that the user isn't looking at)
            filterSpecLim.InitializeFlags(InterOp.quameTo.SQLFlagConstants.NoSQLFlags)
            filterSpecLim.SpecFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
            ' Enabled-limit bits are merged with Or and never cleared. For example, a stored row
            ' that uses only USL and receives a record that uses only LSL ends up with both bits
            ' set.
            If filterSpecLim.Eflag <> moSpecLim.Eflag Then
              filterSpecLim.Eflag = filterSpecLim.Eflag Or moSpecLim.Eflag
              filterSpecLim.EflagFlag = InterOp.quameTo.SQLFlagConstants.UpdateField : boolUpdate = True
            End If
            ' A stored value is overwritten only when the incoming record enables that limit and
            ' the value differs. Limits that the incoming record does not enable keep their stored
            ' values.
            If (moSpecLim.Eflag And InterOp.quameTo.SpecLimUseConstants.UseUSL) = InterOp.quameTo.SpecLimUseConstants.UseUSL AndAlso filterSpecLim.Usl <> moSpecLim.Usl Then
              filterSpecLim.Usl = moSpecLim.Usl
              filterSpecLim.UslFlag = InterOp.quameTo.SQLFlagConstants.UpdateField : boolUpdate = True
            End If
            If (moSpecLim.Eflag And InterOp.quameTo.SpecLimUseConstants.UseUGB) = InterOp.quameTo.SpecLimUseConstants.UseUGB AndAlso filterSpecLim.Ugb <> moSpecLim.Ugb Then
              filterSpecLim.Ugb = moSpecLim.Ugb
              filterSpecLim.UgbFlag = InterOp.quameTo.SQLFlagConstants.UpdateField : boolUpdate = True
            End If
            If (moSpecLim.Eflag And InterOp.quameTo.SpecLimUseConstants.UseTAR) = InterOp.quameTo.SpecLimUseConstants.UseTAR AndAlso filterSpecLim.Tar <> moSpecLim.Tar Then
              filterSpecLim.Tar = moSpecLim.Tar
              filterSpecLim.TarFlag = InterOp.quameTo.SQLFlagConstants.UpdateField : boolUpdate = True
            End If

            If (moSpecLim.Eflag And InterOp.quameTo.SpecLimUseConstants.UseLGB) = InterOp.quameTo.SpecLimUseConstants.UseLGB AndAlso filterSpecLim.Lgb <> moSpecLim.Lgb Then
              filterSpecLim.Lgb = moSpecLim.Lgb
              filterSpecLim.LgbFlag = InterOp.quameTo.SQLFlagConstants.UpdateField : boolUpdate = True
            End If
            If (moSpecLim.Eflag And InterOp.quameTo.SpecLimUseConstants.UseLSL) = InterOp.quameTo.SpecLimUseConstants.UseLSL AndAlso filterSpecLim.Lsl <> moSpecLim.Lsl Then
              filterSpecLim.Lsl = moSpecLim.Lsl
              filterSpecLim.LslFlag = InterOp.quameTo.SQLFlagConstants.UpdateField : boolUpdate = True
            End If
            If boolUpdate = True Then
              ' Scale is only ever raised: a stored 2 with an incoming 3 becomes 3, while an
              ' incoming 1 leaves it at 2. Scale is considered only when some limit changed, and
              ' Edit runs only in that case.
              If filterSpecLim.Scal < moSpecLim.Scal Then filterSpecLim.Scal = moSpecLim.Scal : filterSpecLim.ScalFlag = InterOp.quameTo.SQLFlagConstants.UpdateField
              filterSpecLim.Edit(moDatabase)
            End If
          End If
        Else
          ' No matching row: the filter is discarded, and a new record built from the same data is
          ' added with Aflag set equal to Eflag.
          Runtime.InteropServices.Marshal.ReleaseComObject(filterSpecLim)
          filterSpecLim = New InterOp.quameTo.SpecLim
          filterSpecLim.AddRec(moSpecLim)
          filterSpecLim.Aflag = filterSpecLim.Eflag
          filterSpecLim.Add(moDatabase, 0)
        End If
        ' Each pass releases its filter before NextRec moves to the next collected record.
        Runtime.InteropServices.Marshal.ReleaseComObject(filterSpecLim)
      Loop While moSpecLim.NextRec = True
      Return True
    End Function

    ''' <summary>
    ''' Produces at most one SpecLim record per characteristic, and only for characteristics that
    ''' have a target or at least one spec or warning limit. Eflag records which of the five values
    ''' are present, and Scal is the largest decimal count among them. LWL and UWL are stored in the
    ''' Lgb and Ugb fields.
    ''' </summary>
    Private Function BuildSpecLim(ByVal MDISubgroup As IDEF.Toolkit.MDI.MDISubgroup) As Boolean
      Dim CurrentSpecLim As New InterOp.quameTo.SpecLim
      Dim intFlag As InterOp.quameTo.SpecLimUseConstants
      Dim intPrecision As Integer
      For Each Characteristic As IDEF.Toolkit.MDI.MDICharacteristic In MDISubgroup.Characteristics
        ' CurrentSpecLim is reused for every characteristic. Its flags are reset here, but the
        ' limit fields themselves are not cleared, so the Eflag bits, not the fields, tell which
        ' values belong to this characteristic.
        CurrentSpecLim.InitializeFlags(InterOp.quameTo.SQLFlagConstants.NoSQLFlags)
        intFlag = 0 : intPrecision = 0
        ' Each value that is present enables its bit, is copied in, widens the precision and is
        ' marked for update. For example, Target 10.5 and USL 10.75 give a precision of 2.
        If Characteristic.Target IsNot Nothing Then
          intFlag = intFlag Or InterOp.quameTo.SpecLimUseConstants.UseTAR
          CurrentSpecLim.Tar = Characteristic.Target
          UpdatePrecision(intPrecision, CurrentSpecLim.Tar)
          CurrentSpecLim.TarFlag = InterOp.quameTo.SQLFlagConstants.UpdateField
        End If
        If Characteristic.USL IsNot Nothing Then
          intFlag = intFlag Or InterOp.quameTo.SpecLimUseConstants.UseUSL
          CurrentSpecLim.Usl = Characteristic.USL
          UpdatePrecision(intPrecision, CurrentSpecLim.Usl)
          CurrentSpecLim.UslFlag = InterOp.quameTo.SQLFlagConstants.UpdateField
        End If
        If Characteristic.LSL IsNot Nothing Then
          intFlag = intFlag Or InterOp.quameTo.SpecLimUseConstants.UseLSL
          CurrentSpecLim.Lsl = Characteristic.LSL
          UpdatePrecision(intPrecision, CurrentSpecLim.Lsl)
          CurrentSpecLim.LslFlag = InterOp.quameTo.SQLFlagConstants.UpdateField
        End If
        If Characteristic.LWL IsNot Nothing Then
          intFlag = intFlag Or InterOp.quameTo.SpecLimUseConstants.UseLGB
          CurrentSpecLim.Lgb = Characteristic.LWL
          UpdatePrecision(intPrecision, CurrentSpecLim.Lgb)
          CurrentSpecLim.LgbFlag = InterOp.quameTo.SQLFlagConstants.UpdateField
        End If
        If Characteristic.UWL IsNot Nothing Then
          intFlag = intFlag Or InterOp.quameTo.SpecLimUseConstants.UseUGB
          CurrentSpecLim.Ugb = Characteristic.UWL
          CurrentSpecLim.UgbFlag = InterOp.quameTo.SQLFlagConstants.UpdateField
          UpdatePrecision(intPrecision, CurrentSpecLim.Ugb)
        End If
        ' intFlag stays 0 when none of the five values is present, and such a characteristic gets
        ' no SpecLim record.
        If intFlag > 0 Then
          CurrentSpecLim.Eflag = intFlag
          CurrentSpecLim.Scal = intPrecision
          CurrentSpecLim.Part = moSgrpInf.Part
          ' For characteristics that had measurements, BuildSgrpTst has already resolved this test
          ' name earlier in Save, so this call normally hits the TestDat cache.
          CurrentSpecLim.Test = ResolveTestDat(Characteristic.TestName, Characteristic.TestGroup, Characteristic.DefectGroup, Characteristic.TestType)
          ' Job, Lot and Process are copied only when their link option is on; Part and Test are
          ' always set.
          If mboolSpecLimLinkJob = True Then CurrentSpecLim.Job = moSgrpInf.Job
          If mboolSpecLimLinkLot = True Then CurrentSpecLim.Lot = moSgrpInf.Lot
          If mboolSpecLimLinkPrcs = True Then CurrentSpecLim.Prcs = moSgrpInf.Prcs
          ' moSpecLim is created lazily, so a subgroup without any limits leaves it Nothing and
          ' SaveSpecLim returns at once.
          If moSpecLim Is Nothing Then moSpecLim = New InterOp.quameTo.SpecLim
          moSpecLim.AddRec(CurrentSpecLim)
        End If
      Next 'Characteristic
      Runtime.InteropServices.Marshal.ReleaseComObject(CurrentSpecLim) : CurrentSpecLim = Nothing
      Return True
    End Function

    ''' <summary>
    ''' Raises InOutPrecision to the number of digits after the decimal point in Value. For example,
    ''' 12.345 prints as "12.345" with the point at position 3 of 6, giving 3 decimals. A value
    ''' printed without a point, such as 10, leaves the precision unchanged, and the precision is
    ''' never lowered.
    ''' </summary>
    Private Sub UpdatePrecision(ByRef InOutPrecision As Integer, ByVal Value As Double)

      Dim strValue As String
      Dim intIndex As Integer

      Try
        ' G8 limits the text to eight significant digits, so 0.123456789 prints as "0.12345679"
        ' and counts as 8 decimals.
        strValue = Value.ToString("G8")
        intIndex = InStr(strValue, ".")
        If intIndex > 0 Then
          intIndex = Len(strValue) - intIndex
          If intIndex > InOutPrecision Then
            InOutPrecision = intIndex
          End If
        End If
      Catch ex As Exception
        'Ignore
      End Try

    End Sub

    ''' <summary>
    ''' Does nothing when the set is empty. Otherwise every collected value gets the new header's
    ''' Sgrp, written back into the set with UpdateRec, and all rows go in with one AddBuffer call;
    ''' if that fails, the header is deleted.
    ''' </summary>
    Private Function SaveSgrpTst() As Boolean
      If moSgrpTst.FirstRec = True Then
        Do
          moSgrpTst.Sgrp = moSgrpInf.Sgrp
          moSgrpTst.UpdateRec(moSgrpTst)
        Loop While moSgrpTst.NextRec = True
        If moSgrpTst.AddBuffer(moDatabase, 0) = False Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_SaveSgrpTstError
          DeleteSgrpInf()
          Return False
        End If
      End If
      Return True
    End Function

    ''' <summary>
    ''' Same pattern as SaveSgrpTst, applied to the subgroup and piece descriptor rows.
    ''' </summary>
    Private Function SaveSgrpDsc() As Boolean
      If moSgrpDsc.FirstRec = True Then
        Do
          moSgrpDsc.Sgrp = moSgrpInf.Sgrp
          moSgrpDsc.UpdateRec(moSgrpDsc)
        Loop While moSgrpDsc.NextRec = True
        If moSgrpDsc.AddBuffer(moDatabase, 0) = False Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_SaveSgrpDscError
          DeleteSgrpInf()
          Return False
        End If
      End If
      Return True
    End Function

    ''' <summary>
    ''' Same pattern as SaveSgrpTst, applied to the component lot rows.
    ''' </summary>
    Private Function SaveSgrpLot() As Boolean
      If moSgrpLot.FirstRec = True Then
        Do
          moSgrpLot.Sgrp = moSgrpInf.Sgrp
          moSgrpLot.UpdateRec(moSgrpLot)
        Loop While moSgrpLot.NextRec = True
        If moSgrpLot.AddBuffer(moDatabase, 0) = False Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_SaveSgrpLotError
          DeleteSgrpInf()
          Return False
        End If
      End If
      Return True
    End Function

    ''' <summary>
    ''' Same pattern as SaveSgrpTst, except that AddBuffer receives NoAutomaticDate so the Crtm
    ''' values made unique in BuildSgrpCmt are passed along as set.
    ''' </summary>
    Private Function SaveSgrpCmt() As Boolean
      Dim intIndex As Integer
      intIndex = 0
      If moSgrpCmt.FirstRec = True Then
        Do
          moSgrpCmt.Sgrp = moSgrpInf.Sgrp
          moSgrpCmt.UpdateRec(moSgrpCmt)
          intIndex += 1
        Loop While moSgrpCmt.NextRec = True
        If moSgrpCmt.AddBuffer(moDatabase, InterOp.quameTo.DatabaseAddConstants.NoAutomaticDate) = False Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_SaveSgrpCmtError
          DeleteSgrpInf()
          Return False
        End If
      End If
      Return True
    End Function

    ''' <summary>
    ''' Deletes the header row whose Sgrp equals the current one. The flags are reset first so that
    ''' Sgrp is the only where condition.
    ''' </summary>
    Private Sub DeleteSgrpInf()
      moSgrpInf.InitializeFlags(InterOp.quameTo.SQLFlagConstants.NoSQLFlags)
      moSgrpInf.SgrpFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      moSgrpInf.Delete(moDatabase)
    End Sub


    ''' <summary>
    ''' Fills the header record. Part and process are required, because their resolvers report
    ''' SGEC_NoPartDat or SGEC_NoPrcsDat for blank names. Revision, job, lot, shift and employee are
    ''' optional, but a non-blank value that cannot be resolved fails the build. Returning False
    ''' relies on the resolver having already set ErrorCode.
    ''' </summary>
    Private Function BuildSgrpInf(ByVal MDISubgroup As IDEF.Toolkit.MDI.MDISubgroup) As Boolean

      Dim dteStartDate As Date
      Dim dteStopDate As Date

      'Build the insertion record set 
      '-------------------------------------------------------------------------------------------------------------------
      moSgrpInf.Part = ResolvePartDat(MDISubgroup.Part, MDISubgroup.PartGroup)
      If moSgrpInf.Part = 0 Then Return False
      moSgrpInf.Prcs = ResolvePrcsDat(MDISubgroup.Process, MDISubgroup.ProcessGroup)
      If moSgrpInf.Prcs = 0 Then Return False
      ' Revision and lot are looked up under the part just resolved, so the same revision or lot
      ' name under two parts gives two different IDs.
      If Trim(MDISubgroup.PartRevision) > "" Then
        moSgrpInf.Ptrv = ResolvePartRev(MDISubgroup.PartRevision, moSgrpInf.Part)
        If moSgrpInf.Ptrv = 0 Then Return False
      End If
      If Trim(MDISubgroup.Job) > "" Then
        moSgrpInf.Job = ResolveJobDat(MDISubgroup.Job, MDISubgroup.JobGroup)
        If moSgrpInf.Job = 0 Then Return False
      End If
      If Trim(MDISubgroup.Lot) > "" Then
        moSgrpInf.Lot = ResolvePartLot(MDISubgroup.Lot, moSgrpInf.Part)
        If moSgrpInf.Lot = 0 Then Return False
      End If
      If Trim(MDISubgroup.Shift) > "" Then
        moSgrpInf.Splt = ResolveShftDat(MDISubgroup.Shift, MDISubgroup.ShiftGroup)
        If moSgrpInf.Splt = 0 Then Return False
      End If
      If Trim(MDISubgroup.Employee) > "" Then
        moSgrpInf.Empl = ResolveEmplInf(MDISubgroup.Employee)
        If moSgrpInf.Empl = 0 Then Return False
      End If
      ' A local time in or before 1970 is treated as unset and replaced by the current time;
      ' otherwise the subgroup's own UTC time is used. In both branches Sgtm takes the UTC-side
      ' value.
      If MDISubgroup.DateTimeLocal.Year <= 1970 Then
        dteStopDate = Now.ToUniversalTime
        dteStartDate = Now
      Else
        dteStopDate = MDISubgroup.DateTimeUTC
        dteStartDate = MDISubgroup.DateTimeLocal
      End If
      moSgrpInf.Sgtm = dteStopDate
      ' A size at or below 1, including 0 or a negative number, is stored as 1.
      If MDISubgroup.Size > 1 Then
        moSgrpInf.Sgsz = MDISubgroup.Size
      Else
        moSgrpInf.Sgsz = 1
      End If
      moSgrpInf.Flag = MDISubgroup.State
      moSgrpInf.Dsbl = MDISubgroup.Status

      Return True

    End Function
    ''' <summary>
    ''' Reads Build_Number under the product's key in HKEY_LOCAL_MACHINE and splits it on dots. It
    ''' returns True when the key is missing or the value has fewer than three parts; a missing
    ''' value also gives True, since CStr(Nothing) is empty and splits into one part. It returns
    ''' False when opening the key throws, when the major part is below 4, or when the major part is
    ''' 4 and the minor part is below 5. For example, "4.3.0" gives False, and "4.5.1" or "5.0.0"
    ''' give True.
    ''' </summary>
    Private Function PFVersion45() As Boolean
      ' Ver4.2.0 and higher > use all objects
      ' Ver4.0.0 thru Ver4.1.0 > use all objects except Ver1.1 DSC objects (SgrpDsc and DescGrp)
      ' less than Ver4.0.0 > don't use any objects except Ver1.0 PF3.7 objects (standard and non-standard)
      Dim objRegistryKey As Microsoft.Win32.RegistryKey
      Dim objKey As Microsoft.Win32.RegistryKey = Nothing
      Dim strBuildNumber As String
      Dim strArray() As String
      Try
        objRegistryKey = Microsoft.Win32.Registry.LocalMachine
        objKey = objRegistryKey.OpenSubKey("Software\BelviMex International\BelviMex ProFicient", Microsoft.Win32.RegistryKeyPermissionCheck.ReadSubTree, System.Security.AccessControl.RegistryRights.QueryValues)
        If objKey Is Nothing Then Return True
      Catch ex As Exception
        Return False
      End Try
      strBuildNumber = CStr(objKey.GetValue("Build_Number"))
      strArray = Split(strBuildNumber, ".")
      If UBound(strArray) < 2 Then Return True
      If Convert.ToDouble(strArray(0), System.Globalization.CultureInfo.InvariantCulture) < 4 Then Return False
      If Convert.ToDouble(strArray(0), System.Globalization.CultureInfo.InvariantCulture) = 4 And Convert.ToDouble(strArray(1), System.Globalization.CultureInfo.InvariantCulture) < 5 Then Return False
      Return True
    End Function
    ''' <summary>
    ''' Turns each row, or piece, of the subgroup into SgrpTst records, with pieces numbered from 1.
    ''' Measurements are matched to characteristics by Index; each characteristic's test is resolved
    ''' once and must be unique within the subgroup, and defect names are resolved under the test's
    ''' defect group. Within a piece, a characteristic measured more than once gets an averaged
    ''' record with Sbno 0, followed by each reading numbered from 1.
    ''' </summary>
    Private Function BuildSgrpTst(ByVal MDISubgroup As IDEF.Toolkit.MDI.MDISubgroup) As Boolean

      Dim intCurrentPiece As Integer
      ' Parallel arrays indexed by the characteristic's 0-based position in Characteristics. They
      ' hold the resolved test ID (0 means not yet resolved), the defect group ID, a per-piece
      ' record set collecting that characteristic's readings, and the characteristic's Index. An
      ' empty Characteristics collection gives zero-length arrays.
      Dim aintCurrentDef(MDISubgroup.Characteristics.Count - 1) As Integer
      Dim aintCurrentDefectGroupID(MDISubgroup.Characteristics.Count - 1) As Integer
      Dim aobjSgrpTst(MDISubgroup.Characteristics.Count - 1) As InterOp.quameTo.SgrpTst
      Dim AlienTestIDs(MDISubgroup.Characteristics.Count - 1) As Integer
      Dim intMeasurementIndex As Integer
      Dim intCharacteristicIndex As Integer
      Dim intTestDat As Integer
      Dim objSgrpTst As InterOp.quameTo.SgrpTst
      Dim CurrentCharacteristic As IDEF.Toolkit.MDI.MDICharacteristic
      CurrentCharacteristic = Nothing


      'Capture the data from the Subgroup into SgrpTst and SgrpDef (if applicable) Records
      ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      intCurrentPiece = 0
      For intMeasurementIndex = 0 To MDISubgroup.Characteristics.Count - 1
        ' Characteristics is read 1-based through Item(i+1), so slot i holds the Index of the
        ' (i+1)th item; for example, Indexes 10, 20 and 30 give AlienTestIDs {10, 20, 30}.
        AlienTestIDs(intMeasurementIndex) = MDISubgroup.Characteristics.Item(intMeasurementIndex + 1).Index
      Next
      For Each CurrentRow As IDEF.Toolkit.MDI.MDIRow In MDISubgroup.Rows
        ' Piece numbers start at 1 and follow the row order; they become Tsno on every record made
        ' for this row.
        intCurrentPiece = intCurrentPiece + 1

        'Resolve Piece Level Data
        Dim intSerialNumber As Integer = ResolvePartSn(CurrentRow.SerialNumber, moSgrpInf.Part)

        For Each CurrentMeasurement As IDEF.Toolkit.MDI.MDIMeasurement In CurrentRow.Measurements
          CurrentCharacteristic = Nothing
          ' The Measurement.CharacteristicIndex is based on the Characterisitic.index
          ' Find the Measurement.CharacteristicIndex index of the alienTestIDs array
          ' This index is the index of the characteristic in the MDISubgroup.Characteristics collection, it is also a proxy for the index of the measurement for each characteristic in the subgroup
          For intCharacteristicIndex = AlienTestIDs.GetLowerBound(0) To AlienTestIDs.GetUpperBound(0)
            ' Linear search: a measurement with CharacteristicIndex 20 against {10, 20, 30} stops
            ' at slot 1 and picks Item(2). If Indexes repeat, the first matching slot wins.
            If AlienTestIDs(intCharacteristicIndex) = CurrentMeasurement.CharacteristicIndex Then
              CurrentCharacteristic = MDISubgroup.Characteristics.Item(intCharacteristicIndex + 1)
              Exit For
            End If
          Next
          ' A measurement whose CharacteristicIndex matches no characteristic fails the whole
          ' build with SGEC_NoCharacteristicIndex.
          If CurrentCharacteristic Is Nothing Then
            menumErrorCode = SubgroupWriterErrorCodes.SGEC_NoCharacteristicIndex
            Return False
          End If
          ' A new record is made for each measurement and is released after AddRec has put it into
          ' the characteristic's set.
          objSgrpTst = New InterOp.quameTo.SgrpTst

          'Resolve Test Level Data; One SgrpTst records is created for each measured Characteristic in the subgroup
          '////////////////////////////////////////////////////////////////////////////////////////////////////
          If aintCurrentDef(intCharacteristicIndex) = 0 Then ' only resolve the characteristic once
            'Resolve TestDat
            intTestDat = ResolveTestDat(CurrentCharacteristic.TestName, CurrentCharacteristic.TestGroup, CurrentCharacteristic.DefectGroup, CurrentCharacteristic.TestType)
            ' When ResolveTestDat returns 0 it has already set ErrorCode.
            If intTestDat = 0 Then Return False

            'Raise error if test name already exists
            For intIndex As Integer = aintCurrentDef.GetLowerBound(0) To aintCurrentDef.GetUpperBound(0)
              ' This check runs before the slot is filled, so a match means another characteristic
              ' has already resolved to the same test; for example, two characteristics both named
              ' "Width" fail with SGEC_DuplicateCharacteristic.
              If aintCurrentDef(intIndex) = intTestDat Then
                menumErrorCode = SubgroupWriterErrorCodes.SGEC_DuplicateCharacteristic
                Return False
              End If
            Next 'aintCurrentDef()

            ' Storing the test ID also marks the characteristic as resolved, so later pieces skip
            ' the lookup and the duplicate check.
            aintCurrentDef(intCharacteristicIndex) = intTestDat
            aobjSgrpTst(intCharacteristicIndex) = New InterOp.quameTo.SgrpTst

          End If

          objSgrpTst.Test = aintCurrentDef(intCharacteristicIndex)

          ' Only measurements with a non-blank Defect get a Def ID; all others leave Def unset.
          If Len(Trim(CurrentMeasurement.Defect)) > 0 Then
            'Only resolve the DefGrp object once per characteristic as the DefGrp value is constant
            '////////////////////////////////////////////////////////////////////////////////////
            If aintCurrentDefectGroupID(intCharacteristicIndex) = 0 Then
              ' The defect group comes first from the cached test, through the value
              ' ResolveTestDat stored with AddItem, and then from the characteristic's DefectGroup
              ' name. If both give 0, SGEC_NoDefGrp is set without failing, and ResolveDefDat then
              ' searches for the defect by name alone.
              aintCurrentDefectGroupID(intCharacteristicIndex) = moTestDatBuffer.ExtID(objSgrpTst.Test)
              If aintCurrentDefectGroupID(intCharacteristicIndex) = 0 Then
                If Len(Trim(CurrentCharacteristic.DefectGroup)) <> 0 Then
                  aintCurrentDefectGroupID(intCharacteristicIndex) = ResolveDefGrp(CurrentCharacteristic.DefectGroup)
                End If
              End If
              If aintCurrentDefectGroupID(intCharacteristicIndex) = 0 Then
                'Nothing was specified
                menumErrorCode = SubgroupWriterErrorCodes.SGEC_NoDefGrp
              End If
            End If

            'Resolve DefDat; There may be multiple DefDat records for each measured Characteristic in the subgroup
            '///////////////////////////////////////////////////////////////////////////////////////////////////////////
            objSgrpTst.Def = ResolveDefDat(CurrentMeasurement.Defect, aintCurrentDefectGroupID(intCharacteristicIndex))
            ' ResolveDefDat takes the group ByRef, so a group it finds or creates is written back
            ' into aintCurrentDefectGroupID and reused for the characteristic's later defects.
            If objSgrpTst.Def = 0 Then Return False

          End If

          objSgrpTst.Tsno = intCurrentPiece
          ' A measurement without a value is stored as 0 through GetValueOrDefault.
          objSgrpTst.Val = CurrentMeasurement.Value.GetValueOrDefault
          objSgrpTst.Sn = intSerialNumber

          ' Readings are collected per characteristic instead of going straight into moSgrpTst, so
          ' that repeats within the piece can be counted before anything is written.
          aobjSgrpTst(intCharacteristicIndex).AddRec(objSgrpTst)

          'Clean Up
          '/////////////////////////////////////////////////////////////////////////////////////////////////////////////
          Runtime.InteropServices.Marshal.ReleaseComObject(objSgrpTst)
        Next 'Measurement

        'Average the repeating measurements (Coord Code Precess)
        For intTestIndex As Integer = 0 To aobjSgrpTst.Count - 1
          ' A slot is Nothing until its characteristic has been measured in some piece.
          If aobjSgrpTst(intTestIndex) IsNot Nothing Then
            ' Worked example: piece 2 with three readings of 1.0, 2.0 and 3.0 for one test adds a
            ' record with Tsno 2, Sbno 0 and Val 2.0, then the three readings with Sbno 1, 2 and
            ' 3. A single reading is added as collected, and Sbno is not set for it here.
            If aobjSgrpTst(intTestIndex).CountRec > 1 Then
              Dim intCount As Integer : Dim dblValue As Double
              intCount = 0 : dblValue = 0
              aobjSgrpTst(intTestIndex).FirstRec()
              Do
                intCount += 1
                dblValue += aobjSgrpTst(intTestIndex).Val
              Loop While aobjSgrpTst(intTestIndex).NextRec = True
              Dim OrigSgrpTst As New InterOp.quameTo.SgrpTst
              OrigSgrpTst.Test = aobjSgrpTst(intTestIndex).Test
              OrigSgrpTst.Tsno = intCurrentPiece
              OrigSgrpTst.Sbno = 0  ' Repeating Measurements - intCMCount
              ' intCount is at least 2 at this point, because CountRec was greater than 1.
              OrigSgrpTst.Val = dblValue / intCount
              OrigSgrpTst.Sn = intSerialNumber
              moSgrpTst.AddRec(OrigSgrpTst)
              Runtime.InteropServices.Marshal.ReleaseComObject(OrigSgrpTst)
              aobjSgrpTst(intTestIndex).FirstRec()
              intCount = 0
              Do
                intCount += 1

                ' Sbno is written on the collected record before it is added; its Tsno and Sn were
                ' set in the measurement loop.
                aobjSgrpTst(intTestIndex).Sbno = intCount ' Repeating Measurements - intCMCount
                moSgrpTst.AddRec(aobjSgrpTst(intTestIndex))
              Loop While aobjSgrpTst(intTestIndex).NextRec = True
            Else
              moSgrpTst.AddRec(aobjSgrpTst(intTestIndex))
            End If
            ' Clear empties the set for the next piece, so readings do not carry over between
            ' rows.
            aobjSgrpTst(intTestIndex).Clear()
          End If
        Next

      Next 'Row

      'Clean up
      For intIndex As Integer = 0 To aobjSgrpTst.Count - 1
        ' Releases only the record sets that were created; slots for characteristics that were
        ' never measured stay Nothing.
        If aobjSgrpTst(intIndex) IsNot Nothing Then
          Runtime.InteropServices.Marshal.ReleaseComObject(aobjSgrpTst(intIndex))
        End If
      Next
      Return True

    End Function


    ''' <summary>
    ''' Builds descriptor rows in two passes: subgroup-level descriptors with Tsno 0, then each
    ''' row's descriptors with Tsno equal to the 1-based piece number. Each descriptor's group and
    ''' item are resolved, and added if missing, before the duplicate check.
    ''' </summary>
    Private Function BuildSgrpDsc(ByVal MDISubgroup As IDEF.Toolkit.MDI.MDISubgroup) As Boolean

      Dim intCurrentPiece As Integer
      Dim intCurrentDsgp As Integer
      Dim intCurrentDesc As Integer

      'Capture the Subgroup Descriptors into SgrpDsc and DescDat Records
      ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      For Each CurrentDescriptor As IDEF.Toolkit.MDI.MDIDescriptor In MDISubgroup.Descriptors

        'Resolve DescGrp
        intCurrentDsgp = ResolveDescGrp(CurrentDescriptor.Group)
        ' A blank group name fails with SGEC_NoDsgpDat, and a blank item name fails with
        ' SGEC_NoDescDat.
        If intCurrentDsgp = 0 Then Return False

        'Resolve DescDat
        intCurrentDesc = ResolveDescDat(CurrentDescriptor.Item, intCurrentDsgp)
        If intCurrentDesc = 0 Then Return False

        'Add the Descriptor Item to the Subgroup Level Collection
        If moSgrpDsc.FirstRec = True Then
          Do
            ' I think this code needs to look for duplicate descriptors, not duplicate descriptor group
            If intCurrentDesc = moSgrpDsc.Desc Then
              menumErrorCode = SubgroupWriterErrorCodes.SGEC_DuplicateSubgroupDescriptor
              Return False
            End If
          Loop While moSgrpDsc.NextRec = True
        End If
        ' Subgroup-level descriptors use Tsno 0, a number no piece can take because pieces count
        ' from 1.
        Dim objSgrpDsc As New InterOp.quameTo.SgrpDsc
        objSgrpDsc.Tsno = 0
        objSgrpDsc.Dsgp = intCurrentDsgp
        objSgrpDsc.Desc = intCurrentDesc
        moSgrpDsc.AddRec(objSgrpDsc)
        Runtime.InteropServices.Marshal.ReleaseComObject(objSgrpDsc)

      Next 'Descriptor

      'Capture the Piece Descriptors into SgrpDsc and DescDat Records
      ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      intCurrentPiece = 0
      For Each CurrentRow As IDEF.Toolkit.MDI.MDIRow In MDISubgroup.Rows
        ' Piece numbers count rows from 1, the same numbering BuildSgrpTst uses for Tsno.
        intCurrentPiece = intCurrentPiece + 1

        For Each CurrentDescriptor As IDEF.Toolkit.MDI.MDIDescriptor In CurrentRow.Descriptors

          'Resolve DescGrp
          intCurrentDsgp = ResolveDescGrp(CurrentDescriptor.Group)
          If intCurrentDsgp = 0 Then Return False

          'Resolve DescDat
          intCurrentDesc = ResolveDescDat(CurrentDescriptor.Item, intCurrentDsgp)
          If intCurrentDesc = 0 Then Return False

          'Add the Descriptor Item to the Piece Level Collection
          moSgrpDsc.FirstRec()
          ' Scans every record, subgroup-level and piece-level alike. A duplicate needs both the
          ' same item and the same piece, so one item may appear at subgroup level and on any
          ' number of pieces, but only once per piece.
          Do
            If intCurrentDesc = moSgrpDsc.Desc And intCurrentPiece = moSgrpDsc.Tsno Then
              menumErrorCode = SubgroupWriterErrorCodes.SGEC_DuplicatePieceDescriptor
              Return False
            End If
          Loop While moSgrpDsc.NextRec = True
          Dim objPieceSgrpDsc As New InterOp.quameTo.SgrpDsc
          objPieceSgrpDsc.Tsno = intCurrentPiece
          objPieceSgrpDsc.Dsgp = intCurrentDsgp
          objPieceSgrpDsc.Desc = intCurrentDesc
          moSgrpDsc.AddRec(objPieceSgrpDsc)
          Runtime.InteropServices.Marshal.ReleaseComObject(objPieceSgrpDsc)

        Next 'Descriptor

      Next 'Row

      Return True

    End Function

    ''' <summary>
    ''' For each component, resolves its part (creating it under its named group if needed) and then
    ''' the lot under that part, and adds one SgrpLot row per component.
    ''' </summary>
    Private Function BuildSgrpLot(ByVal MDISubgroup As IDEF.Toolkit.MDI.MDISubgroup) As Boolean

      Dim intCurrentPartLot As Integer
      Dim intCurrentPartDat As Integer

      'Resolve Component Level Data
      For Each CurrentComponent As IDEF.Toolkit.MDI.MDIComponent In MDISubgroup.Components
        'Resolve PartDat
        intCurrentPartDat = ResolvePartDat(CurrentComponent.PartName, CurrentComponent.PartGroup)
        If intCurrentPartDat = 0 Then Return False
        'Resolve PartLot 
        intCurrentPartLot = ResolvePartLot(CurrentComponent.PartLot, intCurrentPartDat)
        If intCurrentPartLot = 0 Then Return False

        'Add the Component to the Subgroup Level Collection
        If moSgrpLot.FirstRec = True Then
          Do
            ' Duplicates are detected by lot ID only. Because lots are resolved per part, the same
            ' lot name under two different parts gives two different IDs and is accepted.
            If intCurrentPartLot = moSgrpLot.Clot Then
              menumErrorCode = SubgroupWriterErrorCodes.SGEC_DuplicateComponentLot
              Return False
            End If
          Loop While moSgrpLot.NextRec = True
        End If

        Dim objSgrpLot As New InterOp.quameTo.SgrpLot
        objSgrpLot.Part = intCurrentPartDat
        objSgrpLot.Clot = intCurrentPartLot
        moSgrpLot.AddRec(objSgrpLot)
        Runtime.InteropServices.Marshal.ReleaseComObject(objSgrpLot)
        objSgrpLot = Nothing

      Next

      Return True

    End Function


    ''' <summary>
    ''' Adds one SgrpCmt record for each comment with a non-blank note. A CharacteristicIndex above
    ''' 0 ties the comment to that characteristic's test, while 0 or less makes it a subgroup
    ''' comment with Test 0. Tsno is the comment's RowNumber as given.
    ''' </summary>
    Private Function BuildSgrpCmt(ByVal MDISubgroup As IDEF.Toolkit.MDI.MDISubgroup) As Boolean

      Dim objCurrentSgrpCmt As InterOp.quameTo.SgrpCmt
      Dim objCharacteristic As IDEF.Toolkit.MDI.MDICharacteristic
      Dim objEmplInf As InterOp.quameTo.EmplInf

      'Capture the data from the Subgroup into SgrpCmt Records
      ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      For Each CurrentComment As IDEF.Toolkit.MDI.MDIComment In MDISubgroup.Comments
        'Resolve Test Level Data, there may be one Test record for each serialnumber / piece in the subgroup
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If Len(Trim(CurrentComment.Note)) > 0 Then
          objCurrentSgrpCmt = New InterOp.quameTo.SgrpCmt
          'Resolve TestDat - is a Subgroup level comment
          '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
          If CurrentComment.CharacteristicIndex > 0 Then
            ' GetCharacteristic sets SGEC_NoCharacteristicIndex when nothing matches, so this
            ' early return already carries an error code.
            objCharacteristic = GetCharacteristic(MDISubgroup, CurrentComment.CharacteristicIndex)
            If objCharacteristic Is Nothing Then
              Return False
            Else
              objCurrentSgrpCmt.Test = ResolveTestDat(objCharacteristic.TestName, objCharacteristic.TestGroup, objCharacteristic.DefectGroup, objCharacteristic.TestType)
              If objCurrentSgrpCmt.Test = 0 Then Return False
            End If
          Else
            objCurrentSgrpCmt.Test = 0
          End If
          objCurrentSgrpCmt.Tsno = CurrentComment.RowNumber
          ' Comments dated after 1971-01-01 keep their own time, and all others use the subgroup
          ' time Sgtm. Either way, the time is then made unique among the comments already
          ' collected.
          If CurrentComment.DateTimeUTC > #1/1/1971# Then
            objCurrentSgrpCmt.Crtm = GetUniqueSgrpCmtCrtm(CurrentComment.DateTimeUTC, moSgrpCmt)
          Else
            objCurrentSgrpCmt.Crtm = GetUniqueSgrpCmtCrtm(moSgrpInf.Sgtm, moSgrpCmt)
          End If
          ' Edtm is always the current UTC time, whatever the comment's own date.
          objCurrentSgrpCmt.Edtm = Now.ToUniversalTime()
          objCurrentSgrpCmt.Note = Trim(CurrentComment.Note)
          ' Empl holds a name here, not an ID: either the comment's own employee text or the Name
          ' of the EmplInf found for the subgroup's employee ID.
          If Len(Trim(CurrentComment.Employee)) > 0 Then
            objCurrentSgrpCmt.Empl = CurrentComment.Employee
          Else
            objEmplInf = PF4Support.DatabaseSupport.FindEmplInf(moDatabase, moSgrpInf.Empl)
            objCurrentSgrpCmt.Empl = objEmplInf.Name
            Runtime.InteropServices.Marshal.ReleaseComObject(objEmplInf) : objEmplInf = Nothing
          End If
          moSgrpCmt.AddRec(objCurrentSgrpCmt)

          Runtime.InteropServices.Marshal.ReleaseComObject(objCurrentSgrpCmt) : objCurrentSgrpCmt = Nothing
        End If
      Next 'Comment

      Return True

    End Function

    'Find the characteristic in the subgroup for the measurement
    Private Function GetCharacteristic(ByVal MDISubgroup As IDEF.Toolkit.MDI.MDISubgroup, ByVal CharacteristicIndex As Integer) As IDEF.Toolkit.MDI.MDICharacteristic
      ' Linear search by Index that returns the first match.
      For Each CurrentCharacteristic As IDEF.Toolkit.MDI.MDICharacteristic In MDISubgroup.Characteristics
        If CurrentCharacteristic.Index = CharacteristicIndex Then Return CurrentCharacteristic
      Next
      menumErrorCode = SubgroupWriterErrorCodes.SGEC_NoCharacteristicIndex
      Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first time, in whole seconds, that no collected comment already uses. The round
    ''' trip through ToString and CDate drops fractions of a second, and it walks the set's record
    ''' cursor. For example, with comments at 10:00:00 and 10:00:01 already collected, 10:00:00.7
    ''' becomes 10:00:00, clashes, becomes 10:00:01, clashes again, and ends at 10:00:02.
    ''' </summary>
    Private Function GetUniqueSgrpCmtCrtm(ByVal Crtm As DateTime, ByVal SgrpCMT As InterOp.quameTo.SgrpCmt) As DateTime
      Dim blnReset As Boolean
      Crtm = CDate(Crtm.ToString)
      Do
        blnReset = False
        If SgrpCMT.FirstRec = True Then
          Do
            'Create a unique date/time stamp for the comment
            '(the insert  sp will populate it automatically if it is not populated-ticks method. This is the desireable way to insert)
            If Crtm = SgrpCMT.Crtm Then
              ' Each clash adds one whole second and restarts the scan from the first record,
              ' until no collected comment shares the time.
              Crtm = Crtm.AddSeconds(1)
              blnReset = True
              Exit Do
            End If
          Loop While SgrpCMT.NextRec = True
        End If
      Loop While blnReset = True
      Return Crtm
    End Function
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Resolve Objects 
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Attempts to find the objID for the specified object in the Database.
    ' Add the object with the specified name if not found.
    '
    ' RW-15666 - Split Shift Workaround - Inserting to Sgrp(Prcs(Shft))
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function ResolvePartDat(ByVal Name As String, ByVal Group As String) As Integer

      'Attempts to find the PartDat ID for the specified name in the Database.
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Dim intPartDat As Integer
      Dim intPartGrp As Integer

      ' The lookup order shared by the item resolvers: trim, cut to 31 characters, try the cache,
      ' Find in the database, and only then add the row, here under the resolved or default part
      ' group. Only a row created here is put into the cache; a row found by Find is not cached,
      ' so the same name is queried again next time.
      Name = Trim(Name)
      intPartDat = 0
      If Len(Name) = 0 Then
        menumErrorCode = SubgroupWriterErrorCodes.SGEC_NoPartDat
      Else
        ' Names longer than 31 characters are cut to their first 31, so a 40-character name and
        ' any other name with the same first 31 characters resolve to the same row.
        If Len(Name) > 31 Then Name = Mid(Name, 1, 31)
        intPartDat = moPartDatBuffer.Id(Name, 0)
        If intPartDat = 0 Then
          intPartDat = FindPartDat(Name)
          If intPartDat = 0 Then
            ' The group is resolved only when a new part has to be added; an existing part keeps
            ' its stored group even if Group names another one.
            intPartGrp = ResolvePartGrp(Group)
            If intPartGrp <> 0 Then
              intPartDat = AddPartDat(Name, intPartGrp)
            End If
            If intPartDat <> 0 Then
              moPartDatBuffer.AddItem(Name, intPartDat, 0)
            End If
          End If
        End If
      End If
      Return intPartDat

    End Function
    ''' <summary>
    ''' Returns the Part field that Find leaves in the record; every caller treats 0 as no match.
    ''' </summary>
    Private Function FindPartDat(ByVal Name As String) As Integer
      Dim intPartDat As Integer
      Dim objPartDat As New InterOp.quameTo.PartDat
      objPartDat.Name = Name
      objPartDat.NameFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objPartDat.Find(moDatabase, 0)
      intPartDat = objPartDat.Part
      Runtime.InteropServices.Marshal.ReleaseComObject(objPartDat) : objPartDat = Nothing
      Return intPartDat
    End Function
    ''' <summary>
    ''' If Add fails, the name is looked up again, so a row that exists by then is still returned.
    ''' The error code is set only when that lookup also gives 0. The other Add functions below
    ''' follow the same pattern.
    ''' </summary>
    Private Function AddPartDat(ByVal Name As String, ByVal GroupID As Integer) As Integer
      Dim intPartDat As Integer
      Dim objPartDat As New InterOp.quameTo.PartDat

      objPartDat.Ptgp = GroupID
      objPartDat.Name = Name
      objPartDat.Fctr = 1
      If objPartDat.Add(moDatabase, 0) = True Then
        intPartDat = objPartDat.Part
      Else
        intPartDat = FindPartDat(Name)
        If intPartDat = 0 Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_AddPartDatError
        End If
      End If
      Runtime.InteropServices.Marshal.ReleaseComObject(objPartDat) : objPartDat = Nothing
      Return intPartDat
    End Function

    ''' <summary>
    ''' Same order as ResolvePartDat: blank names are reported as SGEC_NoPrcsDat, and new processes
    ''' are added under the resolved process group.
    ''' </summary>
    Private Function ResolvePrcsDat(ByVal Name As String, ByVal Group As String) As Integer

      'Attempts to find the PrcsDat ID for the specified name in the Database.
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Dim intPrcsDat As Integer
      Dim intPrcsGrp As Integer

      Name = Trim(Name)
      intPrcsDat = 0
      If Len(Name) = 0 Then
        menumErrorCode = SubgroupWriterErrorCodes.SGEC_NoPrcsDat
      Else
        If Len(Name) > 31 Then Name = Mid(Name, 1, 31)
        intPrcsDat = moPrcsDatBuffer.Id(Name, 0)
        If intPrcsDat = 0 Then
          intPrcsDat = FindPrcsDat(Name)
          If intPrcsDat = 0 Then
            intPrcsGrp = ResolvePrcsGrp(Group)
            If intPrcsGrp <> 0 Then
              intPrcsDat = AddPrcsDat(Name, intPrcsGrp)
            End If
            If intPrcsDat <> 0 Then
              moPrcsDatBuffer.AddItem(Name, intPrcsDat, 0)
            End If
          End If
        End If
      End If
      Return intPrcsDat

    End Function
    Private Function FindPrcsDat(ByVal Name As String) As Integer
      Dim intPrcsDat As Integer
      Dim objPrcsDat As New InterOp.quameTo.PrcsDat
      objPrcsDat.Name = Name
      objPrcsDat.NameFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objPrcsDat.Find(moDatabase, 0)
      intPrcsDat = objPrcsDat.Prcs
      Runtime.InteropServices.Marshal.ReleaseComObject(objPrcsDat) : objPrcsDat = Nothing
      Return intPrcsDat
    End Function
    Private Function AddPrcsDat(ByVal Name As String, ByVal GroupID As Integer) As Integer
      Dim intPrcsDat As Integer
      Dim objPrcsDat As New InterOp.quameTo.PrcsDat

      objPrcsDat.Prgp = GroupID
      objPrcsDat.Name = Name
      objPrcsDat.Fctr = 1
      If objPrcsDat.Add(moDatabase, 0) = True Then
        intPrcsDat = objPrcsDat.Prcs
      Else
        intPrcsDat = FindPrcsDat(Name)
        If intPrcsDat = 0 Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_AddPrcsDatError
        End If
      End If
      Runtime.InteropServices.Marshal.ReleaseComObject(objPrcsDat) : objPrcsDat = Nothing
      Return intPrcsDat
    End Function


    ''' <summary>
    ''' Unlike part and process, a blank job name is not rejected here; BuildSgrpInf only calls this
    ''' function for non-blank names.
    ''' </summary>
    Private Function ResolveJobDat(ByVal Name As String, ByVal Group As String) As Integer
      'Attempts to find the JobDat ID for the specified name in the Database.
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Dim intJobDat As Integer
      Dim intJobGrp As Integer

      Name = Trim(Name)
      intJobDat = 0
      If Len(Name) > 31 Then Name = Mid(Name, 1, 31)

      intJobDat = moJobDatBuffer.Id(Name, 0)
      If intJobDat = 0 Then
        intJobDat = FindJobDat(Name)
        If intJobDat = 0 Then
          intJobGrp = ResolveJobGrp(Group)
          If intJobGrp <> 0 Then
            intJobDat = AddJobDat(Name, intJobGrp)
          End If
          If intJobDat <> 0 Then
            moJobDatBuffer.AddItem(Name, intJobDat, 0)
          End If
        End If
      End If

      Return intJobDat

    End Function
    Private Function FindJobDat(ByVal Name As String) As Integer
      Dim intJobDat As Integer
      Dim objJobDat As New InterOp.quameTo.JobDat
      objJobDat.Name = Name
      objJobDat.NameFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objJobDat.Find(moDatabase, 0)
      intJobDat = objJobDat.Job
      Runtime.InteropServices.Marshal.ReleaseComObject(objJobDat) : objJobDat = Nothing
      Return intJobDat
    End Function
    Private Function AddJobDat(ByVal Name As String, ByVal GroupID As Integer) As Integer
      Dim intJobDat As Integer
      Dim objJobDat As New InterOp.quameTo.JobDat

      objJobDat.Jbgp = GroupID
      objJobDat.Name = Name
      ' New jobs get the current UTC time in Sttm.
      objJobDat.Sttm = Now().ToUniversalTime
      objJobDat.Fctr = 1
      If objJobDat.Add(moDatabase, 0) = True Then
        intJobDat = objJobDat.Job
      Else
        intJobDat = FindJobDat(Name)
        If intJobDat = 0 Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_AddJobDatError
        End If
      End If
      Runtime.InteropServices.Marshal.ReleaseComObject(objJobDat) : objJobDat = Nothing
      Return intJobDat
    End Function


    ''' <summary>
    ''' Lot names are scoped by part: the cache and Find both key on PartID, and a missing lot is
    ''' added directly under that part with no group step.
    ''' </summary>
    Private Function ResolvePartLot(ByVal Name As String, ByVal PartID As Integer) As Integer
      'Attempts to find the ID for the specified name in the Database.
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Dim intID As Integer

      Name = Trim(Name)
      intID = 0
      If Len(Name) > 31 Then Name = Mid(Name, 1, 31)

      intID = moPartLotBuffer.Id(Name, PartID)
      If intID = 0 Then
        intID = FindPartLot(Name, PartID)
        If intID = 0 Then
          intID = AddPartLot(Name, PartID)
          If intID <> 0 Then
            moPartLotBuffer.AddItem(Name, intID, PartID)
          End If
        End If
      End If

      Return intID

    End Function
    Private Function FindPartLot(ByVal Name As String, ByVal PartID As Integer) As Integer
      Dim intPartLot As Integer
      Dim objPartLot As New InterOp.quameTo.PartLot
      objPartLot.Name = Name
      objPartLot.NameFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objPartLot.Part = PartID
      objPartLot.PartFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objPartLot.Find(moDatabase, 0)
      intPartLot = objPartLot.Lot
      Runtime.InteropServices.Marshal.ReleaseComObject(objPartLot) : objPartLot = Nothing
      Return intPartLot
    End Function
    Private Function AddPartLot(ByVal Name As String, ByVal PartID As Integer) As Integer
      Dim intPartLot As Integer
      Dim objPartLot As New InterOp.quameTo.PartLot

      objPartLot.Name = Name
      objPartLot.Part = PartID
      objPartLot.Fctr = 1
      ' New lots get the current UTC time in Rtest.
      objPartLot.Rtest = Now.ToUniversalTime
      If objPartLot.Add(moDatabase, 0) = True Then
        intPartLot = objPartLot.Lot
      Else
        intPartLot = FindPartLot(Name, PartID)
        If intPartLot = 0 Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_AddPartLotError
        End If
      End If
      Runtime.InteropServices.Marshal.ReleaseComObject(objPartLot) : objPartLot = Nothing
      Return intPartLot
    End Function

    ''' <summary>
    ''' Revisions are scoped by part in the same way as lots, with no group step.
    ''' </summary>
    Private Function ResolvePartRev(ByVal Name As String, ByVal PartID As Integer) As Integer
      'Attempts to find the ID for the specified name in the Database.
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Dim intID As Integer

      Name = Trim(Name)
      intID = 0
      If Len(Name) > 31 Then Name = Mid(Name, 1, 31)

      intID = moPartRevBuffer.Id(Name, PartID)
      If intID = 0 Then
        intID = FindPartRev(Name, PartID)
        If intID = 0 Then
          intID = AddPartRev(Name, PartID)
          If intID <> 0 Then
            moPartRevBuffer.AddItem(Name, intID, PartID)
          End If
        End If
      End If

      Return intID

    End Function
    Private Function FindPartRev(ByVal Name As String, ByVal PartID As Integer) As Integer
      Dim intPartRev As Integer
      Dim objPartRev As New InterOp.quameTo.PartRev
      objPartRev.Name = Name
      objPartRev.NameFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objPartRev.Part = PartID
      objPartRev.PartFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objPartRev.Find(moDatabase, 0)
      intPartRev = objPartRev.Ptrv
      Runtime.InteropServices.Marshal.ReleaseComObject(objPartRev) : objPartRev = Nothing
      Return intPartRev
    End Function
    Private Function AddPartRev(ByVal Name As String, ByVal PartID As Integer) As Integer
      Dim intPartRev As Integer
      Dim objPartRev As New InterOp.quameTo.PartRev

      objPartRev.Name = Name
      objPartRev.Part = PartID
      objPartRev.Fctr = 1
      If objPartRev.Add(moDatabase, 0) = True Then
        intPartRev = objPartRev.Ptrv
      Else
        intPartRev = FindPartRev(Name, PartID)
        If intPartRev = 0 Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_AddPartRevError
        End If
      End If
      Runtime.InteropServices.Marshal.ReleaseComObject(objPartRev) : objPartRev = Nothing
      Return intPartRev
    End Function


    ''' <summary>
    ''' Searches by Epid, and the cache is keyed by Epid with key 0. A missing employee is added
    ''' with the same text as both Name and Epid.
    ''' </summary>
    Private Function ResolveEmplInf(ByVal Epid As String) As Integer

      'Attempts to find the ID for the specified Epid in the Database.
      ' Recall that the Emplinf.Name and the Emplinf.Epid are unique and must
      ' match for conditions such as Service Accounts
      ' Add the object with the specified name if not found.
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

      Dim intID As Integer

      Epid = Trim(Epid)
      intID = 0
      If Len(Epid) > 31 Then Epid = Mid(Epid, 1, 31)

      intID = moEmplInfBuffer.Id(Epid, 0)
      If intID = 0 Then
        intID = FindEmplInf(Epid)
        If intID = 0 Then
          intID = AddEmplInf(Epid)
          If intID <> 0 Then
            moEmplInfBuffer.AddItem(Epid, intID, 0)
          End If
        End If
      End If

      Return intID

    End Function
    Private Function FindEmplInf(ByVal Epid As String) As Integer
      Dim intEmplInf As Integer
      Dim objEmplInf As New InterOp.quameTo.EmplInf
      objEmplInf.Epid = Epid
      objEmplInf.EpidFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objEmplInf.Find(moDatabase, 0)
      intEmplInf = objEmplInf.Empl
      Runtime.InteropServices.Marshal.ReleaseComObject(objEmplInf) : objEmplInf = Nothing
      Return intEmplInf
    End Function
    Private Function AddEmplInf(ByVal Epid As String) As Integer
      Dim intEmplInf As Integer
      Dim objEmplInf As New InterOp.quameTo.EmplInf

      objEmplInf.Name = Epid
      objEmplInf.Epid = Epid
      objEmplInf.Fctr = 1
      If objEmplInf.Add(moDatabase, 0) = True Then
        intEmplInf = objEmplInf.Empl
      Else
        intEmplInf = FindEmplInf(Epid)
        If intEmplInf = 0 Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_AddEmplInfError
        End If
      End If
      Runtime.InteropServices.Marshal.ReleaseComObject(objEmplInf) : objEmplInf = Nothing
      Return intEmplInf
    End Function


    ''' <summary>
    ''' Same shape as ResolveJobDat: a blank name is not rejected here, and a new shift is added
    ''' under the resolved shift group.
    ''' </summary>
    Private Function ResolveShftDat(ByVal Name As String, ByVal Group As String) As Integer

      'Attempts to find the ShftDat ID for the specified name in the Database.
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Dim intShftDat As Integer
      Dim intShftGrp As Integer

      Name = Trim(Name)
      intShftDat = 0
      If Len(Name) > 31 Then Name = Mid(Name, 1, 31)

      intShftDat = moShftDatBuffer.Id(Name, 0)
      If intShftDat = 0 Then
        intShftDat = FindShftDat(Name)
        If intShftDat = 0 Then
          intShftGrp = ResolveShftGrp(Group)
          If intShftGrp <> 0 Then
            intShftDat = AddShftDat(Name, intShftGrp)
          End If
          If intShftDat <> 0 Then
            moShftDatBuffer.AddItem(Name, intShftDat, 0)
          End If
        End If
      End If

      Return intShftDat

    End Function
    Private Function FindShftDat(ByVal Name As String) As Integer
      Dim intShftDat As Integer
      Dim objShftDat As New InterOp.quameTo.ShftDat
      objShftDat.Name = Name
      objShftDat.NameFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objShftDat.Find(moDatabase, 0)
      intShftDat = objShftDat.Shft
      Runtime.InteropServices.Marshal.ReleaseComObject(objShftDat) : objShftDat = Nothing
      Return intShftDat
    End Function
    Private Function AddShftDat(ByVal Name As String, ByVal GroupID As Integer) As Integer
      Dim intShftDat As Integer
      Dim objShftDat As New InterOp.quameTo.ShftDat

      objShftDat.Shgp = GroupID
      objShftDat.Name = Name
      objShftDat.Fctr = 1
      If objShftDat.Add(moDatabase, 0) = True Then
        intShftDat = objShftDat.Shft
      Else
        intShftDat = FindShftDat(Name)
        If intShftDat = 0 Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_AddShftDatError
        End If
      End If
      Runtime.InteropServices.Marshal.ReleaseComObject(objShftDat) : objShftDat = Nothing
      Return intShftDat
    End Function


    ''' <summary>
    ''' Resolves a test by name alone. TestGroup, the defect group name and TestType are used only
    ''' when the test has to be added. Unlike most item resolvers, it caches found and added tests
    ''' alike, together with a defect group ID.
    ''' </summary>
    Private Function ResolveTestDat(ByVal Name As String, ByVal Group As String, ByVal Dfgp As String, ByVal TestType As Integer) As Integer
      'Attempts to find the TestDat ID for the specified name in the Database.
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Dim intTestDat As Integer
      Dim intTestGrp As Integer
      Dim intDefGrp As Integer

      Name = Trim(Name)
      intTestDat = 0

      If Len(Name) = 0 Then
        menumErrorCode = SubgroupWriterErrorCodes.SGEC_NoTestDat
      Else
        If Len(Name) > 31 Then Name = Mid(Name, 1, 31)

        intTestDat = moTestDatBuffer.Id(Name, 0)
        If intTestDat = 0 Then
          Dim objTestDat As InterOp.quameTo.TestDat
          ' FindTestDat returns the record itself, so that both Test and Dfgp can be read before
          ' it is released.
          objTestDat = FindTestDat(Name)
          intTestDat = objTestDat.Test
          intDefGrp = objTestDat.Dfgp
          Runtime.InteropServices.Marshal.ReleaseComObject(objTestDat) : objTestDat = Nothing

          If intTestDat = 0 Then
            intTestGrp = ResolveTestGrp(Group)
            ' A failed group lookup returns at once; ResolveTestGrp or ResolveDefGrp has already
            ' set the error code. A blank defect group name skips the defect group lookup.
            If intTestGrp = 0 Then Return 0
            If Len(Trim(Dfgp)) > 0 Then
              intDefGrp = ResolveDefGrp(Dfgp)
              If intDefGrp = 0 Then Return 0
            End If
            ' TestType is passed as decimal text; for example, 2 becomes "2".
            intTestDat = AddTestDat(Name, intTestGrp, intDefGrp, CStr(TestType))
          End If

          If intTestDat <> 0 Then
            ' The cache entry carries the stored test's Dfgp when the test was found, or the
            ' resolved group when it was added.
            moTestDatBuffer.AddItem(Name, intTestDat, intDefGrp)
          End If
        End If
      End If

      Return intTestDat

    End Function
    Private Function FindTestDat(ByVal Name As String) As InterOp.quameTo.TestDat
      Dim objTestDat As New InterOp.quameTo.TestDat
      objTestDat.Name = Name
      objTestDat.NameFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objTestDat.Find(moDatabase, 0)
      Return objTestDat
    End Function
    Private Function AddTestDat(ByVal Name As String, ByVal GroupID As Integer, ByVal Dfgp As Integer, ByVal TestType As String) As Integer
      Dim intTestDat As Integer
      Dim objTestDat As New InterOp.quameTo.TestDat
      Dim objTempTestDat As InterOp.quameTo.TestDat

      objTestDat.Tsgp = GroupID
      objTestDat.Name = Name
      objTestDat.Dfgp = Dfgp
      objTestDat.Typ = TestType
      objTestDat.Fctr = 1
      If objTestDat.Add(moDatabase, 0) = True Then
        intTestDat = objTestDat.Test
      Else
        objTempTestDat = FindTestDat(Name)
        intTestDat = objTempTestDat.Test
        Runtime.InteropServices.Marshal.ReleaseComObject(objTempTestDat) : objTempTestDat = Nothing
        If intTestDat = 0 Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_AddTestDatError
        End If
      End If
      Runtime.InteropServices.Marshal.ReleaseComObject(objTestDat) : objTestDat = Nothing
      Return intTestDat
    End Function


    ''' <summary>
    ''' Group is ByRef and may be changed. A nonzero group limits the cache and Find to that group,
    ''' while 0 searches by name alone and takes on the group of the row found. If nothing is found
    ''' and Group is still 0, the defect is added under the "&lt;----&gt;" group, whose ID is then
    ''' written back to Group.
    ''' </summary>
    Private Function ResolveDefDat(ByVal Name As String, ByRef Group As Integer) As Integer
      'Attempts to find the DefDat ID for the specified name in the Database.
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Dim intDefDat As Integer

      Name = Trim(Name)
      intDefDat = 0
      If Len(Name) > 31 Then Name = Mid(Name, 1, 31)

      ' The cache is skipped when Group is 0, because its entries are keyed by group.
      If Group <> 0 Then
        intDefDat = moDefDatBuffer.Id(Name, Group)
      End If
      If intDefDat = 0 Then
        intDefDat = FindDefDat(Name, Group)
        If intDefDat = 0 Then
          If Group = 0 Then
            Group = ResolveDefGrp("<---->")
          End If
          intDefDat = AddDefDat(Name, Group)
        End If
        If intDefDat <> 0 Then
          moDefDatBuffer.AddItem(Name, intDefDat, Group)
        End If
      End If

      Return intDefDat

    End Function
    ''' <summary>
    ''' Dfgp is ByRef and is overwritten with the found record's group after Find, whether or not
    ''' the search was limited to a group.
    ''' </summary>
    Private Function FindDefDat(ByVal Name As String, ByRef Dfgp As Integer) As Integer
      Dim intDefDat As Integer
      Dim objDefDat As New InterOp.quameTo.DefDat
      objDefDat.Name = Name
      objDefDat.NameFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      If Dfgp <> 0 Then
        objDefDat.Dfgp = Dfgp
        objDefDat.DfgpFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      End If
      objDefDat.Find(moDatabase, 0)
      Dfgp = objDefDat.Dfgp
      intDefDat = objDefDat.Def
      Runtime.InteropServices.Marshal.ReleaseComObject(objDefDat) : objDefDat = Nothing
      Return intDefDat
    End Function
    Private Function AddDefDat(ByVal Name As String, ByVal GroupID As Integer) As Integer
      Dim intDefDat As Integer
      Dim objDefDat As New InterOp.quameTo.DefDat

      objDefDat.Dfgp = GroupID
      objDefDat.Name = Name
      objDefDat.Fctr = 1
      If objDefDat.Add(moDatabase, 0) = True Then
        intDefDat = objDefDat.Def
      Else
        intDefDat = FindDefDat(Name, GroupID)
        If intDefDat = 0 Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_AddDefDatError
        End If
      End If
      Runtime.InteropServices.Marshal.ReleaseComObject(objDefDat) : objDefDat = Nothing
      Return intDefDat
    End Function


    ''' <summary>
    ''' A blank serial number returns 0 without setting an error, and BuildSgrpTst stores that 0 as
    ''' Sn. Serial numbers are scoped by part, like lots.
    ''' </summary>
    Private Function ResolvePartSn(ByVal Name As String, ByVal Part As Integer) As Integer
      'Attempts to find the PartSn ID for the specified name in the Database.
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Dim intPartSn As Integer

      Name = Trim(Name)
      intPartSn = 0
      If Len(Name) > 0 Then
        If Len(Name) > 31 Then Name = Mid(Name, 1, 31)

        intPartSn = moPartSnBuffer.Id(Name, Part)
        If intPartSn = 0 Then
          intPartSn = FindPartSn(Name, Part)
          If intPartSn = 0 Then
            intPartSn = AddPartSn(Name, Part)
            If intPartSn <> 0 Then
              moPartSnBuffer.AddItem(Name, intPartSn, Part)
            End If
          End If
        End If
      End If

      Return intPartSn

    End Function
    Private Function FindPartSn(ByVal Name As String, ByVal Part As Integer) As Integer
      Dim intPartSn As Integer
      Dim objPartSn As New InterOp.quameTo.PartSn
      objPartSn.Name = Name
      objPartSn.NameFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objPartSn.Part = Part
      objPartSn.PartFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objPartSn.Find(moDatabase, 0)
      intPartSn = objPartSn.Sn
      Runtime.InteropServices.Marshal.ReleaseComObject(objPartSn) : objPartSn = Nothing
      Return intPartSn
    End Function
    Private Function AddPartSn(ByVal Name As String, ByVal Part As Integer) As Integer
      Dim intPartSn As Integer
      Dim objPartSn As New InterOp.quameTo.PartSn

      objPartSn.Part = Part
      objPartSn.Name = Name
      If objPartSn.Add(moDatabase, 0) = True Then
        intPartSn = objPartSn.Sn
      Else
        intPartSn = FindPartSn(Name, Part)
        If intPartSn = 0 Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_AddPartSnError
        End If
      End If
      Runtime.InteropServices.Marshal.ReleaseComObject(objPartSn) : objPartSn = Nothing
      Return intPartSn
    End Function


    ''' <summary>
    ''' Scoped by descriptor group: the cache, Find and Add all use Group. A blank name gives
    ''' SGEC_NoDescDat.
    ''' </summary>
    Private Function ResolveDescDat(ByVal Name As String, ByVal Group As Integer) As Integer

      'Attempts to find the DescDat ID for the specified name in the Database.
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Dim intDescDat As Integer

      Name = Trim(Name)
      intDescDat = 0
      If Len(Name) = 0 Then
        menumErrorCode = SubgroupWriterErrorCodes.SGEC_NoDescDat
      Else
        If Len(Name) > 31 Then Name = Mid(Name, 1, 31)

        intDescDat = moDescDatBuffer.Id(Name, Group)
        If intDescDat = 0 Then
          intDescDat = FindDescDat(Name, Group)
          If intDescDat = 0 Then
            intDescDat = AddDescDat(Name, Group)
            If intDescDat <> 0 Then
              moDescDatBuffer.AddItem(Name, intDescDat, Group)
            End If
          End If
        End If
      End If

      Return intDescDat

    End Function
    Private Function FindDescDat(ByVal Name As String, ByVal Dsgp As Integer) As Integer
      Dim intDescDat As Integer
      Dim objDescDat As New InterOp.quameTo.DescDat
      objDescDat.Name = Name
      objDescDat.NameFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objDescDat.Dsgp = Dsgp
      objDescDat.DsgpFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objDescDat.Find(moDatabase, 0)
      intDescDat = objDescDat.Desc
      Runtime.InteropServices.Marshal.ReleaseComObject(objDescDat) : objDescDat = Nothing
      Return intDescDat
    End Function
    Private Function AddDescDat(ByVal Name As String, ByVal GroupID As Integer) As Integer
      Dim intDescDat As Integer
      Dim objDescDat As New InterOp.quameTo.DescDat

      objDescDat.Dsgp = GroupID
      objDescDat.Name = Name
      objDescDat.Fctr = 1
      If objDescDat.Add(moDatabase, 0) = True Then
        intDescDat = objDescDat.Desc
      Else
        intDescDat = FindDescDat(Name, GroupID)
        If intDescDat = 0 Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_AddDescDatError
        End If
      End If
      Runtime.InteropServices.Marshal.ReleaseComObject(objDescDat) : objDescDat = Nothing
      Return intDescDat
    End Function


    Private Function ResolvePartGrp(ByVal Name As String) As Integer
      'Attempts to find the ID for the specified name in the Database.
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Dim intID As Integer

      ' Group resolvers map a blank name to the default group "----", which is created if it is
      ' absent.
      Name = Trim(Name)
      If Len(Name) = 0 Then
        Name = "----"
      ElseIf Len(Name) > 31 Then
        Name = Mid(Name, 1, 31)
      End If

      intID = moPartGrpBuffer.Id(Name, 0)
      If intID = 0 Then
        intID = FindPartGrp(Name)
        If intID = 0 Then
          intID = AddPartGrp(Name)
        End If
        ' Unlike most item resolvers, the group resolvers cache the ID whether it was found or
        ' added.
        If intID <> 0 Then
          moPartGrpBuffer.AddItem(Name, intID, 0)
        End If
      End If

      Return intID

    End Function
    Private Function FindPartGrp(ByVal Name As String) As Integer
      Dim intID As Integer
      Dim objObjectGrp As New InterOp.quameTo.PartGrp
      objObjectGrp.Name = Name
      objObjectGrp.NameFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objObjectGrp.Find(moDatabase, 0)
      intID = objObjectGrp.Ptgp
      Runtime.InteropServices.Marshal.ReleaseComObject(objObjectGrp) : objObjectGrp = Nothing
      Return intID
    End Function
    Private Function AddPartGrp(ByVal Name As String) As Integer
      Dim intID As Integer
      Dim objObjectGrp As New InterOp.quameTo.PartGrp

      objObjectGrp.Name = Name
      objObjectGrp.Fctr = 1
      If objObjectGrp.Add(moDatabase, 0) = True Then
        intID = objObjectGrp.Ptgp
      Else
        intID = FindPartGrp(Name)
        If intID = 0 Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_AddPartGrpError
        End If
      End If
      Runtime.InteropServices.Marshal.ReleaseComObject(objObjectGrp) : objObjectGrp = Nothing
      Return intID
    End Function

    Private Function ResolvePrcsGrp(ByVal Name As String) As Integer
      'Attempts to find the ID for the specified name in the Database.
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Dim intID As Integer

      ' Same rules as ResolvePartGrp, applied to process groups; used only when a new process is
      ' added.
      Name = Trim(Name)
      If Len(Name) = 0 Then
        Name = "----"
      ElseIf Len(Name) > 31 Then
        Name = Mid(Name, 1, 31)
      End If

      intID = moPrcsGrpBuffer.Id(Name, 0)
      If intID = 0 Then
        intID = FindPrcsGrp(Name)
        If intID = 0 Then
          intID = AddPrcsGrp(Name)
        End If
        If intID <> 0 Then
          moPrcsGrpBuffer.AddItem(Name, intID, 0)
        End If
      End If

      Return intID

    End Function
    Private Function FindPrcsGrp(ByVal Name As String) As Integer
      Dim intID As Integer
      Dim objObjectGrp As New InterOp.quameTo.PrcsGrp
      objObjectGrp.Name = Name
      objObjectGrp.NameFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objObjectGrp.Find(moDatabase, 0)
      intID = objObjectGrp.Prgp
      Runtime.InteropServices.Marshal.ReleaseComObject(objObjectGrp) : objObjectGrp = Nothing
      Return intID
    End Function
    Private Function AddPrcsGrp(ByVal Name As String) As Integer
      Dim intID As Integer
      Dim objObjectGrp As New InterOp.quameTo.PrcsGrp

      objObjectGrp.Name = Name
      objObjectGrp.Fctr = 1
      If objObjectGrp.Add(moDatabase, 0) = True Then
        intID = objObjectGrp.Prgp
      Else
        intID = FindPrcsGrp(Name)
        If intID = 0 Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_AddPrcsGrpError
        End If
      End If
      Runtime.InteropServices.Marshal.ReleaseComObject(objObjectGrp) : objObjectGrp = Nothing
      Return intID
    End Function

    Private Function ResolveJobGrp(ByVal Name As String) As Integer
      'Attempts to find the ID for the specified name in the Database.
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Dim intID As Integer

      ' Same rules as ResolvePartGrp, applied to job groups; used only when a new job is added.
      Name = Trim(Name)
      If Len(Name) = 0 Then
        Name = "----"
      ElseIf Len(Name) > 31 Then
        Name = Mid(Name, 1, 31)
      End If

      intID = moJobGrpBuffer.Id(Name, 0)
      If intID = 0 Then
        intID = FindJobGrp(Name)
        If intID = 0 Then
          intID = AddJobGrp(Name)
        End If
        If intID <> 0 Then
          moJobGrpBuffer.AddItem(Name, intID, 0)
        End If
      End If

      Return intID

    End Function
    Private Function FindJobGrp(ByVal Name As String) As Integer
      Dim intID As Integer
      Dim objObjectGrp As New InterOp.quameTo.JobGrp
      objObjectGrp.Name = Name
      objObjectGrp.NameFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objObjectGrp.Find(moDatabase, 0)
      intID = objObjectGrp.Jbgp
      Runtime.InteropServices.Marshal.ReleaseComObject(objObjectGrp) : objObjectGrp = Nothing
      Return intID
    End Function
    Private Function AddJobGrp(ByVal Name As String) As Integer
      Dim intID As Integer
      Dim objObjectGrp As New InterOp.quameTo.JobGrp

      objObjectGrp.Name = Name
      objObjectGrp.Fctr = 1
      If objObjectGrp.Add(moDatabase, 0) = True Then
        intID = objObjectGrp.Jbgp
      Else
        intID = FindJobGrp(Name)
        If intID = 0 Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_AddJobGrpError
        End If
      End If
      Runtime.InteropServices.Marshal.ReleaseComObject(objObjectGrp) : objObjectGrp = Nothing
      Return intID
    End Function

    Private Function ResolveShftGrp(ByVal Name As String) As Integer
      'Attempts to find the ID for the specified name in the Database.
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Dim intID As Integer

      ' Same rules as ResolvePartGrp, applied to shift groups; used only when a new shift is
      ' added.
      Name = Trim(Name)
      If Len(Name) = 0 Then
        Name = "----"
      ElseIf Len(Name) > 31 Then
        Name = Mid(Name, 1, 31)
      End If

      intID = moShftGrpBuffer.Id(Name, 0)
      If intID = 0 Then
        intID = FindShftGrp(Name)
        If intID = 0 Then
          intID = AddShftGrp(Name)
        End If
        If intID <> 0 Then
          moShftGrpBuffer.AddItem(Name, intID, 0)
        End If
      End If

      Return intID

    End Function
    Private Function FindShftGrp(ByVal Name As String) As Integer
      Dim intID As Integer
      Dim objObjectGrp As New InterOp.quameTo.ShftGrp
      objObjectGrp.Name = Name
      objObjectGrp.NameFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objObjectGrp.Find(moDatabase, 0)
      intID = objObjectGrp.Shgp
      Runtime.InteropServices.Marshal.ReleaseComObject(objObjectGrp) : objObjectGrp = Nothing
      Return intID
    End Function
    Private Function AddShftGrp(ByVal Name As String) As Integer
      Dim intID As Integer
      Dim objObjectGrp As New InterOp.quameTo.ShftGrp

      objObjectGrp.Name = Name
      objObjectGrp.Fctr = 1
      If objObjectGrp.Add(moDatabase, 0) = True Then
        intID = objObjectGrp.Shgp
      Else
        intID = FindShftGrp(Name)
        If intID = 0 Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_AddShftGrpError
        End If
      End If
      Runtime.InteropServices.Marshal.ReleaseComObject(objObjectGrp) : objObjectGrp = Nothing
      Return intID
    End Function


    Private Function ResolveTestGrp(ByVal Name As String) As Integer
      'Attempts to find the ID for the specified name in the Database.
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Dim intID As Integer

      ' Same rules as ResolvePartGrp, applied to test groups; used only when a new test is added.
      Name = Trim(Name)
      If Len(Name) = 0 Then
        Name = "----"
      ElseIf Len(Name) > 31 Then
        Name = Mid(Name, 1, 31)
      End If

      intID = moTestGrpBuffer.Id(Name, 0)
      If intID = 0 Then
        intID = FindTestGrp(Name)
        If intID = 0 Then
          intID = AddTestGrp(Name)
        End If
        If intID <> 0 Then
          moTestGrpBuffer.AddItem(Name, intID, 0)
        End If
      End If

      Return intID

    End Function
    Private Function FindTestGrp(ByVal Name As String) As Integer
      Dim intID As Integer
      Dim objObjectGrp As New InterOp.quameTo.TestGrp
      objObjectGrp.Name = Name
      objObjectGrp.NameFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objObjectGrp.Find(moDatabase, 0)
      intID = objObjectGrp.Tsgp
      Runtime.InteropServices.Marshal.ReleaseComObject(objObjectGrp) : objObjectGrp = Nothing
      Return intID
    End Function
    Private Function AddTestGrp(ByVal Name As String) As Integer
      Dim intID As Integer
      Dim objObjectGrp As New InterOp.quameTo.TestGrp

      objObjectGrp.Name = Name
      objObjectGrp.Fctr = 1
      If objObjectGrp.Add(moDatabase, 0) = True Then
        intID = objObjectGrp.Tsgp
      Else
        intID = FindTestGrp(Name)
        If intID = 0 Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_AddTestGrpError
        End If
      End If
      Runtime.InteropServices.Marshal.ReleaseComObject(objObjectGrp) : objObjectGrp = Nothing
      Return intID
    End Function


    Private Function ResolveDefGrp(ByVal Name As String) As Integer
      'Attempts to find the ID for the specified name in the Database.
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Dim intID As Integer

      ' Serves both a characteristic's named defect group and the "<---->" fallback in
      ' ResolveDefDat; a blank name still maps to "----".
      Name = Trim(Name)
      If Len(Name) = 0 Then
        Name = "----"
      ElseIf Len(Name) > 31 Then
        Name = Mid(Name, 1, 31)
      End If

      intID = moDefGrpBuffer.Id(Name, 0)
      If intID = 0 Then
        intID = FindDefGrp(Name)
        If intID = 0 Then
          intID = AddDefGrp(Name)
        End If
        If intID <> 0 Then
          moDefGrpBuffer.AddItem(Name, intID, 0)
        End If
      End If

      Return intID

    End Function
    Private Function FindDefGrp(ByVal Name As String) As Integer
      Dim intID As Integer
      Dim objObjectGrp As New InterOp.quameTo.DefGrp
      objObjectGrp.Name = Name
      objObjectGrp.NameFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objObjectGrp.Find(moDatabase, 0)
      intID = objObjectGrp.Dfgp
      Runtime.InteropServices.Marshal.ReleaseComObject(objObjectGrp) : objObjectGrp = Nothing
      Return intID
    End Function
    Private Function AddDefGrp(ByVal Name As String) As Integer
      Dim intID As Integer
      Dim objObjectGrp As New InterOp.quameTo.DefGrp

      objObjectGrp.Name = Name
      objObjectGrp.Fctr = 1
      If objObjectGrp.Add(moDatabase, 0) = True Then
        intID = objObjectGrp.Dfgp
      Else
        intID = FindDefGrp(Name)
        If intID = 0 Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_AddDefGrpError
        End If
      End If
      Runtime.InteropServices.Marshal.ReleaseComObject(objObjectGrp) : objObjectGrp = Nothing
      Return intID
    End Function


    Private Function ResolveDescGrp(ByVal Name As String) As Integer
      'Attempts to find the ID for the specified name in the Database.
      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      Dim intID As Integer

      Name = Trim(Name)
      ' The only group resolver without a default: a blank name fails with SGEC_NoDsgpDat.
      If Len(Name) = 0 Then
        menumErrorCode = SubgroupWriterErrorCodes.SGEC_NoDsgpDat
        Return 0
      ElseIf Len(Name) > 31 Then
        Name = Mid(Name, 1, 31)
      End If

      intID = moDescGrpBuffer.Id(Name, 0)
      If intID = 0 Then
        intID = FindDescGrp(Name)
        If intID = 0 Then
          intID = AddDescGrp(Name)
        End If
        If intID <> 0 Then
          moDescGrpBuffer.AddItem(Name, intID, 0)
        End If
      End If

      Return intID

    End Function
    Private Function FindDescGrp(ByVal Name As String) As Integer
      Dim intID As Integer
      Dim objObjectGrp As New InterOp.quameTo.DescGrp
      objObjectGrp.Name = Name
      objObjectGrp.NameFlag = InterOp.quameTo.SQLFlagConstants.WhereEqual
      objObjectGrp.Find(moDatabase, 0)
      intID = objObjectGrp.Dsgp
      Runtime.InteropServices.Marshal.ReleaseComObject(objObjectGrp) : objObjectGrp = Nothing
      Return intID
    End Function
    Private Function AddDescGrp(ByVal Name As String) As Integer
      Dim intID As Integer
      Dim objObjectGrp As New InterOp.quameTo.DescGrp

      objObjectGrp.Name = Name
      objObjectGrp.Fctr = 1
      If objObjectGrp.Add(moDatabase, 0) = True Then
        intID = objObjectGrp.Dsgp
      Else
        intID = FindDescGrp(Name)
        If intID = 0 Then
          menumErrorCode = SubgroupWriterErrorCodes.SGEC_AddDescGrpError
        End If
      End If
      Runtime.InteropServices.Marshal.ReleaseComObject(objObjectGrp) : objObjectGrp = Nothing
      Return intID
    End Function

#End Region

#Region "IDisposable Support"
    ''' <summary>
    ''' Guards Dispose so that the caches are released only once, even when Dispose is called again.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
      ' Releases each of the 18 lookup caches. Save relies on these caches, so use the writer only
      ' before Dispose.
      If Not Me.disposedValue Then
        ReleaseObject(moPartDatBuffer)
        ReleaseObject(moJobDatBuffer)
        ReleaseObject(moPartLotBuffer)
        ReleaseObject(moPartRevBuffer)
        ReleaseObject(moEmplInfBuffer)
        ReleaseObject(moShftDatBuffer)
        ReleaseObject(moTestDatBuffer)
        ReleaseObject(moDefDatBuffer)
        ReleaseObject(moPartSnBuffer)
        ReleaseObject(moDescDatBuffer)
        ReleaseObject(moPartGrpBuffer)
        ReleaseObject(moPrcsGrpBuffer)
        ReleaseObject(moJobGrpBuffer)
        ReleaseObject(moShftGrpBuffer)
        ReleaseObject(moTestGrpBuffer)
        ReleaseObject(moDefGrpBuffer)
        ReleaseObject(moDescGrpBuffer)

        ReleaseObject(moPrcsDatBuffer)

      End If
      Me.disposedValue = True
    End Sub

    Private Sub ReleaseObject(ComObject As Object)
      ' Ignores Nothing and otherwise releases the COM wrapper reference passed in.
      If ComObject IsNot Nothing Then
        System.Runtime.InteropServices.Marshal.ReleaseComObject(ComObject) : ComObject = Nothing
      End If
    End Sub

    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
      ' Calls the overridable Dispose and then suppresses finalization for this instance.
      Dispose(True)
      GC.SuppressFinalize(Me)
    End Sub
#End Region

  End Class

End Namespace
