' Saves one IDEF toolkit specification limit into the SPC database as a SpecLim record, either by
' editing a matching record or by adding a new one. Save first checks the Database object set
' through the Database property. ProcessIDEF then turns each named key (part, test, job, process,
' lot, revision and limit type) into a database id through find-or-add helpers that share the
' ResourceBuffer, and looks for a SpecLim with exactly those ids. A match is compared field by
' field, and only the changed fields are marked for the edit. With no match, defaults fill the
' missing values and the record is added. Each step records its outcome in menumStatusCode and
' mstrStatusDetails, which StatusCode and StatusDescription report after Save returns.
Imports BelviMex.Interop.quameTo
Imports IDEFT = BelviMex.IDEF.Toolkit

Namespace ProFicient.PF4Support.SpecificationLimit

''' <summary>
''' A Writer holds one SpecLim object that every Save clears and refills, and its status fields
''' describe only the most recent Save.
''' </summary>
Public Class Writer
    Implements IDisposable

#Region " Class Variables "

    ''' <summary>
    ''' Set through the Database property; Save fails with scNoDatabase while it is Nothing.
    ''' </summary>
    Private moDatabase As Database

    ''' <summary>
    ''' ProcessIDEF clears this object and the key lookups fill its id fields. After a successful
    ''' Find, the edit branch reads its fields as the stored values and overwrites only the ones
    ''' that differ.
    ''' </summary>
    Private moSpecLim As SpecLim
    ''' <summary>
    ''' Save resets it, and only the UpdateValue overloads set it to True, when an input differs
    ''' from the stored value or bit; the edit branch calls Edit only when it is True.
    ''' </summary>
    Private mboolUpdate As Boolean
    ''' <summary>
    ''' Created on first use by the ResourceBuffer getter or by ProcessIDEF; each find/add helper
    ''' passes its entries to the database calls and reads ids back from them.
    ''' </summary>
    Private moResourceBuffer As ResourceBuffer

    ''' <summary>
    ''' Holds the code of the last Save; it is scNone, the first enum member, until a step sets
    ''' another code.
    ''' </summary>
    Private menumStatusCode As StatusCodes
    ''' <summary>
    ''' StatusDescription appends this text in parentheses; an empty string adds no suffix, and Save
    ''' clears it before each run.
    ''' </summary>
    Private mstrStatusDetails As String

#End Region

#Region " Init "

    ''' <summary>
    ''' The details start as an empty string so that StatusDescription can read their Length before
    ''' any Save without a null error.
    ''' </summary>
    Public Sub New()
        moSpecLim = New SpecLim
        mstrStatusDetails = ""
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Holds success codes such as scAddSuccessful, scEditSuccesful and scNoChangeRequired as well
    ''' as failures. Save returns the spec number in all three success cases, so this property is
    ''' where a caller tells add, edit and no change apart.
    ''' </summary>
    Public ReadOnly Property StatusCode() As StatusCodes
        Get
            Return menumStatusCode
        End Get
    End Property

    ''' <summary>
    ''' Builds a fixed message for the code and adds the details in parentheses. For example,
    ''' scAddSuccessful with details "Added SpecLim: 12" gives "Added successfully (Added SpecLim:
    ''' 12)", and empty details add nothing.
    ''' </summary>
    Public ReadOnly Property StatusDescription() As String
        Get
            Dim strStatus As String = ""
            If mstrStatusDetails.Length <> 0 Then strStatus = " (" & mstrStatusDetails & ")"

            Select Case menumStatusCode
                Case StatusCodes.scNone : Return "No Error Encountered" & strStatus
                Case StatusCodes.scNoDatabase : Return "Invalid Database Object" & strStatus
                Case StatusCodes.scNoConnection : Return "No Database Connection" & strStatus
                Case StatusCodes.scLostConnection : Return "Lost Database Connection" & strStatus
                Case StatusCodes.scAddSuccessful : Return "Added successfully" & strStatus
                Case StatusCodes.scEditSuccesful : Return "Edited succesfully" & strStatus
                Case StatusCodes.scPartGroupUndefined : Return "Part Group Missing" & strStatus
                Case StatusCodes.scPartGroupFindAddFailed : Return "Part Group Find/Add Failed" & strStatus
                Case StatusCodes.scPartMissing : Return "Part Name Missing" & strStatus
                Case StatusCodes.scPartFindAddFailed : Return "Part Find/Add Failed" & strStatus
                Case StatusCodes.scTestGroupUndefined : Return "Test Group Missing" & strStatus
                Case StatusCodes.scTestGroupFindAddFailed : Return "Test Group Find/Add Failed" & strStatus
                Case StatusCodes.scTestUndefined : Return "Test Name Missing" & strStatus
                Case StatusCodes.scTestFindAddFailed : Return "Test Find/Add Failed" & strStatus
                Case StatusCodes.scJobGroupUndefined : Return "Job Group Missing" & strStatus
                Case StatusCodes.scJobGroupFindAddFailed : Return "Job Group Find/Add Failed" & strStatus
                Case StatusCodes.scJobFindAddFailed : Return "Job Find/Add Failed" & strStatus
                Case StatusCodes.scProcessGroupUndefined : Return "Process Group Missing" & strStatus
                Case StatusCodes.scProcessGroupFindAddFailed : Return "Process Group Find/Add Failed" & strStatus
                Case StatusCodes.scProcessFindAddFailed : Return "Process Find/Add Failed" & strStatus
                Case StatusCodes.scLotFindAddFailed : Return "Lot Fine/Add Failed" & strStatus
                Case StatusCodes.scRevFindAddFailed : Return "Part Revision Fine/Add Failed" & strStatus
                Case StatusCodes.scLTypFindAddFailed : Return "Limit Type Find/Add Failed" & strStatus
                Case StatusCodes.scNoChangeRequired : Return "No Change Required" & strStatus
                Case StatusCodes.scAddSpecLimFailed : Return "SpecLim Add Failed" & strStatus
                Case StatusCodes.scEditSpecLimFailed : Return "SpecLim Update Failed" & strStatus
                ' Codes without a case here are shown by number and without details.
                Case Else : Return "Unknown Error (" & menumStatusCode & ")"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The getter creates a buffer on first read, so it never returns Nothing. Assigning a buffer
    ''' makes later Saves use that one, and assigning Nothing makes the next read or Save create a
    ''' fresh one.
    ''' </summary>
    Public Property ResourceBuffer() As ResourceBuffer
        Get
            If moResourceBuffer Is Nothing Then
                moResourceBuffer = New ResourceBuffer
            End If
            Return moResourceBuffer
        End Get
        Set(ByVal value As ResourceBuffer)
            moResourceBuffer = value
        End Set
    End Property

    ''' <summary>
    ''' Gets the SPC Database PF2 SpecLim object.
    ''' </summary>
    ''' <value>Returns type Object.</value>
    ''' <remarks>Use this property to set or retrieve database specific setting to the underlying data object.</remarks>
    Public ReadOnly Property SpecLim() As Object
        Get
            ' Returns the same SpecLim instance the writer fills, so after Save it shows the
            ' record as added or edited; the next Save clears and refills it.
            Return moSpecLim
        End Get
    End Property

    ''' <summary>
    ''' Get or set the SPC Database object.
    ''' </summary>
    ''' <value>The Database object.</value>
    ''' <remarks>You must set this property before calling Save.</remarks>
    Public Property Database() As Object
        Get
            Return moDatabase
        End Get
        Set(ByVal value As Object)
            ' The setter casts to Database, so an object of another type throws
            ' InvalidCastException. Nothing is accepted and makes the next Save fail with
            ' scNoDatabase.
            moDatabase = CType(value, Database)
        End Set
    End Property

#End Region

#Region " Save Methods "

    ''' <summary>
    ''' Save IDEF SpecLim to PF3 SpecLimDat table.
    ''' </summary>
    ''' <param name="SpecLim">The IDEF specification limit to save.</param>
    ''' <returns>The spec number.</returns>
    ''' <remarks>If no database is found then it returns 0.</remarks>
    Public Function Save(ByVal SpecLim As IDEFT.SpecificationLimits.Limit) As Integer
        ' Status, details and the change flag are reset on every call, so nothing from an earlier
        ' Save leaks into this result.
        menumStatusCode = StatusCodes.scNone
        mstrStatusDetails = ""
        mboolUpdate = False
        ' A failed check leaves its reason in StatusCode and returns 0, the same value a
        ' processing failure returns.
        If ValidateDatabase() = False Then
            Return 0
        ElseIf ProcessIDEF(SpecLim) = True Then
            ' Success covers add, edit and no change, and each returns the spec number held in
            ' moSpecLim after that step.
            Return moSpecLim.Spec
        Else
            Return 0
        End If
    End Function

#End Region

#Region " Private database methods "

    ''' <summary>
    ''' The checks run in order: object present, IsConnected, then CheckConnection(False). The first
    ''' one that fails sets its own code, and the later ones are not run.
    ''' </summary>
    Private Function ValidateDatabase() As Boolean
        If moDatabase Is Nothing Then
            menumStatusCode = StatusCodes.scNoDatabase
            Return False
        End If

        If moDatabase.IsConnected = False Then
            menumStatusCode = StatusCodes.scNoConnection
            Return False
        End If

        If moDatabase.CheckConnection(False) = False Then
            menumStatusCode = StatusCodes.scLostConnection
            Return False
        End If

        Return True
    End Function

#End Region

#Region " Private methods to process IDEF specifcation limit object. "

    ''' <summary>
    ''' Returns True when the record was added, edited or already matched, and False with a status
    ''' code set otherwise. The key lookups run first, and a failed lookup stops the run before any
    ''' SpecLim row is searched or written. Earlier lookups may already have added parts, groups or
    ''' names to the database by then. Part must resolve before lot and revision, because those
    ''' lookups use moSpecLim.Part.
    ''' </summary>
    Private Function ProcessIDEF(ByVal SpecLimIDEF As IDEFT.SpecificationLimits.Limit) As Boolean
        ' Clearing drops the ids and values of the previous Save before the lookups fill in new
        ' ones.
        moSpecLim.Clear()

        ' Same lazy creation as the ResourceBuffer getter; it is needed because the helpers read
        ' moResourceBuffer directly rather than through the property.
        If moResourceBuffer Is Nothing Then
            moResourceBuffer = New ResourceBuffer
        End If

        '******************************************
        '*  Find or Add Part Name
        If Not FindAddPart(SpecLimIDEF.Part, SpecLimIDEF.PartGroup) Then Return False

        '******************************************
        '*  Find or Add Test Name
        If Not FindAddTest(SpecLimIDEF.Test, SpecLimIDEF.TestGroup, CType(SpecLimIDEF.TestType, Integer)) Then Return False

        '******************************************
        '*  Find or Add Job Name
        If Not FindAddJob(SpecLimIDEF.Job, SpecLimIDEF.JobGroup) Then Return False

        '******************************************
        '*  Find or Add Process Name
        If Not FindAddProcess(SpecLimIDEF.Process, SpecLimIDEF.ProcessGroup) Then Return False

        '******************************************
        '*  Find or Add Lot Name
        If Not FindAddLot(SpecLimIDEF.Lot) Then Return False

        '******************************************
        '*  Find or Add Revision
        If Not FindAddRev(SpecLimIDEF.Rev) Then Return False

        '******************************************
        '*  Find or Add Limit Type
        If Not FindAddLTyp(SpecLimIDEF.LimitType) Then Return False

        '******************************************
        '*  Find SpecLim
        Dim intAFlag, intEFlag, intSCalcSets, intNullableAlarm As Integer

        ' FindSpecLim matches on all seven key ids, with 0 for any optional key left empty, so a
        ' limit with no job is a different record from one with a job.
        If FindSpecLim() Then
            ' Resets every SQL flag, including the key WhereEqual flags that FindSpecLim set.
            ' After this, the only flags set are the UpdateField marks below and the SpecFlag that
            ' UpdateSpecLim sets.
            moSpecLim.InitializeFlags(SQLFlagConstants.NoSQLFlags)
            ' intEFlag and intAFlag collect the bits whose state must flip, not the new flag
            ' values; ToggleBits applies them at the end.
            intEFlag = 0 : intAFlag = 0
            '* SPC Calculation Settings
            '* (update from IDEF toolkit)
            If UpdateValue(SpecLimIDEF.Precision, moSpecLim.Scal) Then
                moSpecLim.Scal = CType(SpecLimIDEF.Precision, Integer)
                moSpecLim.ScalFlag = SQLFlagConstants.UpdateField
            End If

            If UpdateValue(SpecLimIDEF.Cp, moSpecLim.Cp) Then
                moSpecLim.Cp = CType(SpecLimIDEF.Cp, Double)
                moSpecLim.CpFlag = SQLFlagConstants.UpdateField
            End If
            If UpdateValue(SpecLimIDEF.Cpk, moSpecLim.Cpk) Then
                moSpecLim.Cpk = CType(SpecLimIDEF.Cpk, Double)
                moSpecLim.CpkFlag = SQLFlagConstants.UpdateField
            End If
            If UpdateValue(SpecLimIDEF.Pp, moSpecLim.Pp) Then
                moSpecLim.Pp = CType(SpecLimIDEF.Pp, Double)
                moSpecLim.PpFlag = SQLFlagConstants.UpdateField
            End If
            If UpdateValue(SpecLimIDEF.Ppk, moSpecLim.Ppk) Then
                moSpecLim.Ppk = CType(SpecLimIDEF.Ppk, Double)
                moSpecLim.PpkFlag = SQLFlagConstants.UpdateField
            End If
            If UpdateValue(SpecLimIDEF.Factor, moSpecLim.Fctr) Then
                moSpecLim.Fctr = CType(SpecLimIDEF.Factor, Double)
                moSpecLim.FctrFlag = SQLFlagConstants.UpdateField
            End If

            If UpdateValue(SpecLimIDEF.RRMarginal, moSpecLim.Rrmar) Then
                moSpecLim.Rrmar = CType(SpecLimIDEF.RRMarginal, Double)
                moSpecLim.RrmarFlag = SQLFlagConstants.UpdateField
            End If
            If UpdateValue(SpecLimIDEF.RRMaximum, moSpecLim.Rrmax) Then
                moSpecLim.Rrmax = CType(SpecLimIDEF.RRMaximum, Double)
                moSpecLim.RrmaxFlag = SQLFlagConstants.UpdateField
            End If

            '*  Update comment
            If UpdateValue(SpecLimIDEF.Text, moSpecLim.Text) Then
                moSpecLim.Text = SpecLimIDEF.Text
                moSpecLim.TextFlag = SQLFlagConstants.UpdateField
            End If

            '*  LDS
            If SpecLimIDEF.Lds IsNot Nothing Then
                ' Only a supplied value is checked; when Lds is Nothing, both its stored value and
                ' its use bit stay as they are.
                If UpdateValue(SpecLimIDEF.Lds, moSpecLim.Lds) Then
                    moSpecLim.Lds = CType(SpecLimIDEF.Lds, Double)
                    moSpecLim.LdsFlag = SQLFlagConstants.UpdateField
                End If
                ' The first argument is True for NaN, and the second is True when UseLDS is clear
                ' in Eflag, so the two differ exactly when the bit disagrees with the input. For
                ' example, Lds = 2.5 with the bit clear gives False against True, so the bit is
                ' queued to turn on. Lds = NaN with the bit set gives True against False, so the
                ' bit is queued to turn off and the stored Lds is kept. A bit change also sets
                ' mboolUpdate.
                If UpdateValue(Double.IsNaN(CType(SpecLimIDEF.Lds, Double)), (moSpecLim.Eflag And CType(SpecLimUseConstants.UseLDS, Integer)) = 0) = True Then intEFlag = intEFlag Or CType(SpecLimUseConstants.UseLDS, Integer)
            End If
            ' The alarm is tested outside the Lds block, so it is checked even when Lds is
            ' Nothing. A supplied alarm that differs from the current UseLDS bit in Aflag queues
            ' that bit to flip.
            If UpdateValue(SpecLimIDEF.LdsAlarm, (moSpecLim.Aflag And CType(SpecLimUseConstants.UseLDS, Integer)) <> 0) = True Then intAFlag = intAFlag Or CType(SpecLimUseConstants.UseLDS, Integer)

            '*  UDS
            If SpecLimIDEF.Uds IsNot Nothing Then
                If UpdateValue(SpecLimIDEF.Uds, moSpecLim.Uds) Then
                    moSpecLim.Uds = CType(SpecLimIDEF.Uds, Double)
                    moSpecLim.UdsFlag = SQLFlagConstants.UpdateField
                End If
                If UpdateValue(Double.IsNaN(CType(SpecLimIDEF.Uds, Double)), (moSpecLim.Eflag And CType(SpecLimUseConstants.UseUDS, Integer)) = 0) = True Then intEFlag = intEFlag Or CType(SpecLimUseConstants.UseUDS, Integer)
            End If
            If UpdateValue(SpecLimIDEF.UdsAlarm, (moSpecLim.Aflag And CType(SpecLimUseConstants.UseUDS, Integer)) <> 0) = True Then intAFlag = intAFlag Or CType(SpecLimUseConstants.UseUDS, Integer)

            '*  LRL
            If SpecLimIDEF.Lrl IsNot Nothing Then
                If UpdateValue(SpecLimIDEF.Lrl, moSpecLim.Lrl) Then
                    moSpecLim.Lrl = CType(SpecLimIDEF.Lrl, Double)
                    moSpecLim.LrlFlag = SQLFlagConstants.UpdateField
                End If
                If UpdateValue(Double.IsNaN(CType(SpecLimIDEF.Lrl, Double)), (moSpecLim.Eflag And CType(SpecLimUseConstants.UseLRL, Integer)) = 0) = True Then intEFlag = intEFlag Or CType(SpecLimUseConstants.UseLRL, Integer)
            End If
            If UpdateValue(SpecLimIDEF.LrlAlarm, (moSpecLim.Aflag And CType(SpecLimUseConstants.UseLRL, Integer)) <> 0) = True Then intAFlag = intAFlag Or CType(SpecLimUseConstants.UseLRL, Integer)

            '*  URL
            If SpecLimIDEF.Url IsNot Nothing Then
                If UpdateValue(SpecLimIDEF.Url, moSpecLim.Url) Then
                    moSpecLim.Url = CType(SpecLimIDEF.Url, Double)
                    moSpecLim.UrlFlag = SQLFlagConstants.UpdateField
                End If
                If UpdateValue(Double.IsNaN(CType(SpecLimIDEF.Url, Double)), (moSpecLim.Eflag And CType(SpecLimUseConstants.UseURL, Integer)) = 0) = True Then intEFlag = intEFlag Or CType(SpecLimUseConstants.UseURL, Integer)
            End If
            If UpdateValue(SpecLimIDEF.UrlAlarm, (moSpecLim.Aflag And CType(SpecLimUseConstants.UseURL, Integer)) <> 0) = True Then intAFlag = intAFlag Or CType(SpecLimUseConstants.UseURL, Integer)

            '*  LSG
            If SpecLimIDEF.Lsg IsNot Nothing Then
                If UpdateValue(SpecLimIDEF.Lsg, moSpecLim.Lsg) Then
                    moSpecLim.Lsg = CType(SpecLimIDEF.Lsg, Double)
                    moSpecLim.LsgFlag = SQLFlagConstants.UpdateField
                End If
                If UpdateValue(Double.IsNaN(CType(SpecLimIDEF.Lsg, Double)), (moSpecLim.Eflag And CType(SpecLimUseConstants.UseLSG, Integer)) = 0) = True Then intEFlag = intEFlag Or CType(SpecLimUseConstants.UseLSG, Integer)
            End If
            If UpdateValue(SpecLimIDEF.LsgAlarm, (moSpecLim.Aflag And CType(SpecLimUseConstants.UseLSG, Integer)) <> 0) = True Then intAFlag = intAFlag Or CType(SpecLimUseConstants.UseLSG, Integer)

            '*  USG
            If SpecLimIDEF.Usg IsNot Nothing Then
                If UpdateValue(SpecLimIDEF.Usg, moSpecLim.Usg) Then
                    moSpecLim.Usg = CType(SpecLimIDEF.Usg, Double)
                    moSpecLim.UsgFlag = SQLFlagConstants.UpdateField
                End If
                If UpdateValue(Double.IsNaN(CType(SpecLimIDEF.Usg, Double)), (moSpecLim.Eflag And CType(SpecLimUseConstants.UseUSG, Integer)) = 0) = True Then intEFlag = intEFlag Or CType(SpecLimUseConstants.UseUSG, Integer)
            End If
            If UpdateValue(SpecLimIDEF.UsgAlarm, (moSpecLim.Aflag And CType(SpecLimUseConstants.UseUSG, Integer)) <> 0) = True Then intAFlag = intAFlag Or CType(SpecLimUseConstants.UseUSG, Integer)

            '*  LSL
            If SpecLimIDEF.Lsl IsNot Nothing Then
                If UpdateValue(SpecLimIDEF.Lsl, moSpecLim.Lsl) Then
                    moSpecLim.Lsl = CType(SpecLimIDEF.Lsl, Double)
                    moSpecLim.LslFlag = SQLFlagConstants.UpdateField
                End If
                If UpdateValue(Double.IsNaN(CType(SpecLimIDEF.Lsl, Double)), (moSpecLim.Eflag And CType(SpecLimUseConstants.UseLSL, Integer)) = 0) = True Then intEFlag = intEFlag Or CType(SpecLimUseConstants.UseLSL, Integer)
            End If
            If UpdateValue(SpecLimIDEF.LslAlarm, (moSpecLim.Aflag And CType(SpecLimUseConstants.UseLSL, Integer)) <> 0) = True Then intAFlag = intAFlag Or CType(SpecLimUseConstants.UseLSL, Integer)

            '*  TAR
            If SpecLimIDEF.Tar IsNot Nothing Then
                If UpdateValue(SpecLimIDEF.Tar, moSpecLim.Tar) Then
                    moSpecLim.Tar = CType(SpecLimIDEF.Tar, Double)
                    moSpecLim.TarFlag = SQLFlagConstants.UpdateField
                End If
                ' Target has a use bit but no alarm test in this branch, so its Aflag bit is never
                ' changed by an edit.
                If UpdateValue(Double.IsNaN(CType(SpecLimIDEF.Tar, Double)), (moSpecLim.Eflag And CType(SpecLimUseConstants.UseTAR, Integer)) = 0) = True Then intEFlag = intEFlag Or CType(SpecLimUseConstants.UseTAR, Integer)
            End If

            '*  USL
            If SpecLimIDEF.Usl IsNot Nothing Then
                If UpdateValue(SpecLimIDEF.Usl, moSpecLim.Usl) Then
                    moSpecLim.Usl = CType(SpecLimIDEF.Usl, Double)
                    moSpecLim.UslFlag = SQLFlagConstants.UpdateField
                End If
                If UpdateValue(Double.IsNaN(CType(SpecLimIDEF.Usl, Double)), (moSpecLim.Eflag And CType(SpecLimUseConstants.UseUSL, Integer)) = 0) = True Then intEFlag = intEFlag Or CType(SpecLimUseConstants.UseUSL, Integer)
            End If
            If UpdateValue(SpecLimIDEF.UslAlarm, (moSpecLim.Aflag And CType(SpecLimUseConstants.UseUSL, Integer)) <> 0) = True Then intAFlag = intAFlag Or CType(SpecLimUseConstants.UseUSL, Integer)

            '*  LWL (LGB)
            If SpecLimIDEF.Lwl IsNot Nothing Then
                ' Input warning limits are stored in the Lgb and Ugb fields and use the UseLGB and
                ' UseUGB bits, in both the edit and the add paths.
                If UpdateValue(SpecLimIDEF.Lwl, moSpecLim.Lgb) Then
                    moSpecLim.Lgb = CType(SpecLimIDEF.Lwl, Double)
                    moSpecLim.LgbFlag = SQLFlagConstants.UpdateField
                End If
                If UpdateValue(Double.IsNaN(CType(SpecLimIDEF.Lwl, Double)), (moSpecLim.Eflag And CType(SpecLimUseConstants.UseLGB, Integer)) = 0) = True Then intEFlag = intEFlag Or CType(SpecLimUseConstants.UseLGB, Integer)
            End If
            If UpdateValue(SpecLimIDEF.LwlAlarm, (moSpecLim.Aflag And CType(SpecLimUseConstants.UseLGB, Integer)) <> 0) = True Then intAFlag = intAFlag Or CType(SpecLimUseConstants.UseLGB, Integer)

            '*  UWL (UGB)
            If SpecLimIDEF.Uwl IsNot Nothing Then
                If UpdateValue(SpecLimIDEF.Uwl, moSpecLim.Ugb) Then
                    moSpecLim.Ugb = CType(SpecLimIDEF.Uwl, Double)
                    moSpecLim.UgbFlag = SQLFlagConstants.UpdateField
                End If
                If UpdateValue(Double.IsNaN(CType(SpecLimIDEF.Uwl, Double)), (moSpecLim.Eflag And CType(SpecLimUseConstants.UseUGB, Integer)) = 0) = True Then intEFlag = intEFlag Or CType(SpecLimUseConstants.UseUGB, Integer)
            End If
            If UpdateValue(SpecLimIDEF.UwlAlarm, (moSpecLim.Aflag And CType(SpecLimUseConstants.UseUGB, Integer)) <> 0) = True Then intAFlag = intAFlag Or CType(SpecLimUseConstants.UseUGB, Integer)

            '*  LWP
            If SpecLimIDEF.Lwp IsNot Nothing Then
                If UpdateValue(SpecLimIDEF.Lwp, moSpecLim.Lwp) Then
                    moSpecLim.Lwp = CType(SpecLimIDEF.Lwp, Double)
                    moSpecLim.LwpFlag = SQLFlagConstants.UpdateField
                End If
                If UpdateValue(Double.IsNaN(CType(SpecLimIDEF.Lwp, Double)), (moSpecLim.Eflag And CType(SpecLimUseConstants.UseLWP, Integer)) = 0) = True Then intEFlag = intEFlag Or CType(SpecLimUseConstants.UseLWP, Integer)
            End If
            If UpdateValue(SpecLimIDEF.LwpAlarm, (moSpecLim.Aflag And CType(SpecLimUseConstants.UseLWP, Integer)) <> 0) = True Then intAFlag = intAFlag Or CType(SpecLimUseConstants.UseLWP, Integer)

            '*  UWP
            If SpecLimIDEF.Uwp IsNot Nothing Then
                If UpdateValue(SpecLimIDEF.Uwp, moSpecLim.Uwp) Then
                    moSpecLim.Uwp = CType(SpecLimIDEF.Uwp, Double)
                    moSpecLim.UwpFlag = SQLFlagConstants.UpdateField
                End If
                If UpdateValue(Double.IsNaN(CType(SpecLimIDEF.Uwp, Double)), (moSpecLim.Eflag And CType(SpecLimUseConstants.UseUWP, Integer)) = 0) = True Then intEFlag = intEFlag Or CType(SpecLimUseConstants.UseUWP, Integer)
            End If
            If UpdateValue(SpecLimIDEF.UwpAlarm, (moSpecLim.Aflag And CType(SpecLimUseConstants.UseUWP, Integer)) <> 0) = True Then intAFlag = intAFlag Or CType(SpecLimUseConstants.UseUWP, Integer)

            '* Update the flags
            If intEFlag <> 0 Then
                ' XOR flips only the queued bits; for example, Eflag 0101 (binary) with intEFlag
                ' 0100 becomes 0001. Toggling is correct only because a bit was queued solely when
                ' its state differed from the input.
                moSpecLim.Eflag = ToggleBits(moSpecLim.Eflag, intEFlag)
                moSpecLim.EflagFlag = SQLFlagConstants.UpdateField
            End If
            If intAFlag <> 0 Then
                ' Alarm bits are flipped the same way in Aflag and marked for the edit only when
                ' at least one of them changed.
                moSpecLim.Aflag = ToggleBits(moSpecLim.Aflag, intAFlag)
                moSpecLim.AflagFlag = SQLFlagConstants.UpdateField
            End If

            ' On an edit Edtm is rewritten to the current UTC time, and Crtm kept, unless the
            ' input supplies a later date. They do not set mboolUpdate, so a date or user change
            ' alone never triggers an edit.
            moSpecLim.Edtm = Now.ToUniversalTime : moSpecLim.EdtmFlag = SQLFlagConstants.UpdateField

            '*  Dates
            If SpecLimIDEF.Crtm > #1/1/1970# Then
                ' Only input dates later than the cutoff in the test count as supplied; an unset
                ' or earlier value is ignored.
                moSpecLim.Crtm = SpecLimIDEF.Crtm : moSpecLim.CrtmFlag = SQLFlagConstants.UpdateField
            End If
            If SpecLimIDEF.Edtm > #1/1/1970# Then
                ' EdtmFlag is already set above, so only the value changes here, with the input's
                ' edit time replacing the current time.
                moSpecLim.Edtm = SpecLimIDEF.Edtm
            End If

            '*  User
            If SpecLimIDEF.User.Length > 0 Then
                ' The user name is resolved to an id through the EmplInf entry. A result of 0 or
                ' less leaves UserFlag unset, so the stored user is not written by the edit.
                moSpecLim.User = FindAddEmplBuffer(moDatabase, SpecLimIDEF.User, moResourceBuffer.EmplInf)
                If moSpecLim.User > 0 Then moSpecLim.UserFlag = SQLFlagConstants.UpdateField
            End If

            '* If something was updated then
            '*  call database method.
            If mboolUpdate Then
                ' Only an edit branch where at least one value or bit differs reaches
                ' UpdateSpecLim.
                Return UpdateSpecLim()
            Else
                ' This still counts as success, and Save returns the existing spec number.
                menumStatusCode = StatusCodes.scNoChangeRequired
                mstrStatusDetails = "SpecLim is up to date: " & moSpecLim.Spec
                Return True
            End If
        End If

        '* Missing spec limit
        moSpecLim.Cp = GetNullableValue(SpecLimIDEF.Cp, 1.667)
        ' A new record takes each capability setting from the input, or the default given here
        ' when the input is Nothing or NaN.
        moSpecLim.Cpk = GetNullableValue(SpecLimIDEF.Cpk, 1.333)
        moSpecLim.Fctr = GetNullableValue(SpecLimIDEF.Factor, 1)
        moSpecLim.Pp = GetNullableValue(SpecLimIDEF.Pp, 1.667)
        moSpecLim.Ppk = GetNullableValue(SpecLimIDEF.Ppk, 1.333)
        moSpecLim.Rrmar = GetNullableValue(SpecLimIDEF.RRMarginal, 20)
        moSpecLim.Rrmax = GetNullableValue(SpecLimIDEF.RRMaximum, 30)

        ' Precision goes through the Integer? overload, so only Nothing falls back to 4.
        moSpecLim.Scal = GetNullableValue(SpecLimIDEF.Precision, 4)
        ' A Nothing comment is stored as an empty string.
        moSpecLim.Text = GetNullableValue(SpecLimIDEF.Text)
        ' Each limit is stored as its value, or as 0 when it is Nothing or NaN. Its use bit is
        ' ORed into intSCalcSets only for a real number: Usl = 10 sets UseUSL, while Usl = NaN
        ' stores 0 and leaves the bit clear. intSCalcSets starts at 0 because it is a fresh local.
        moSpecLim.Uds = GetNullableValue(SpecLimIDEF.Uds, intSCalcSets, SpecLimUseConstants.UseUDS)
        moSpecLim.Lds = GetNullableValue(SpecLimIDEF.Lds, intSCalcSets, SpecLimUseConstants.UseLDS)
        moSpecLim.Ugb = GetNullableValue(SpecLimIDEF.Uwl, intSCalcSets, SpecLimUseConstants.UseUGB)
        moSpecLim.Lgb = GetNullableValue(SpecLimIDEF.Lwl, intSCalcSets, SpecLimUseConstants.UseLGB)
        moSpecLim.Url = GetNullableValue(SpecLimIDEF.Url, intSCalcSets, SpecLimUseConstants.UseURL)
        moSpecLim.Lrl = GetNullableValue(SpecLimIDEF.Lrl, intSCalcSets, SpecLimUseConstants.UseLRL)
        moSpecLim.Usg = GetNullableValue(SpecLimIDEF.Usg, intSCalcSets, SpecLimUseConstants.UseUSG)
        moSpecLim.Lsg = GetNullableValue(SpecLimIDEF.Lsg, intSCalcSets, SpecLimUseConstants.UseLSG)
        moSpecLim.Usl = GetNullableValue(SpecLimIDEF.Usl, intSCalcSets, SpecLimUseConstants.UseUSL)
        moSpecLim.Tar = GetNullableValue(SpecLimIDEF.Tar, intSCalcSets, SpecLimUseConstants.UseTAR)
        moSpecLim.Lsl = GetNullableValue(SpecLimIDEF.Lsl, intSCalcSets, SpecLimUseConstants.UseLSL)
        moSpecLim.Uwp = GetNullableValue(SpecLimIDEF.Uwp, intSCalcSets, SpecLimUseConstants.UseUWP)
        moSpecLim.Lwp = GetNullableValue(SpecLimIDEF.Lwp, intSCalcSets, SpecLimUseConstants.UseLWP)

        ' Only the collected bits matter here, so the returned Boolean is discarded. A True alarm
        ' sets its bit, and False or Nothing leaves it clear; target has no alarm entry.
        GetNullableValue(SpecLimIDEF.UdsAlarm, intNullableAlarm, SpecLimUseConstants.UseUDS)
        GetNullableValue(SpecLimIDEF.LdsAlarm, intNullableAlarm, SpecLimUseConstants.UseLDS)
        GetNullableValue(SpecLimIDEF.UwlAlarm, intNullableAlarm, SpecLimUseConstants.UseUGB)
        GetNullableValue(SpecLimIDEF.LwlAlarm, intNullableAlarm, SpecLimUseConstants.UseLGB)
        GetNullableValue(SpecLimIDEF.UrlAlarm, intNullableAlarm, SpecLimUseConstants.UseURL)
        GetNullableValue(SpecLimIDEF.LrlAlarm, intNullableAlarm, SpecLimUseConstants.UseLRL)
        GetNullableValue(SpecLimIDEF.UsgAlarm, intNullableAlarm, SpecLimUseConstants.UseUSG)
        GetNullableValue(SpecLimIDEF.LsgAlarm, intNullableAlarm, SpecLimUseConstants.UseLSG)
        GetNullableValue(SpecLimIDEF.UslAlarm, intNullableAlarm, SpecLimUseConstants.UseUSL)
        GetNullableValue(SpecLimIDEF.LslAlarm, intNullableAlarm, SpecLimUseConstants.UseLSL)
        GetNullableValue(SpecLimIDEF.UwpAlarm, intNullableAlarm, SpecLimUseConstants.UseUWP)
        GetNullableValue(SpecLimIDEF.LwpAlarm, intNullableAlarm, SpecLimUseConstants.UseLWP)

        ' The collected bits replace both flag fields outright, unlike the XOR toggling used on an
        ' edit.
        moSpecLim.Aflag = intNullableAlarm
        moSpecLim.Eflag = intSCalcSets

        ' On an add, both times default to the current UTC time and are always flagged, and
        ' supplied input dates below replace the values.
        moSpecLim.Crtm = Now.ToUniversalTime : moSpecLim.CrtmFlag = SQLFlagConstants.UpdateField
        moSpecLim.Edtm = Now.ToUniversalTime : moSpecLim.EdtmFlag = SQLFlagConstants.UpdateField

        '*  Dates
        If SpecLimIDEF.Crtm > #1/1/1970# Then
            moSpecLim.Crtm = SpecLimIDEF.Crtm
        End If
        If SpecLimIDEF.Edtm > #1/1/1970# Then
            moSpecLim.Edtm = SpecLimIDEF.Edtm
        End If

        '*  User
        If SpecLimIDEF.User.Length > 0 Then
            ' Same user lookup as the edit path; a result of 0 or less leaves UserFlag unset.
            moSpecLim.User = FindAddEmplBuffer(moDatabase, SpecLimIDEF.User, moResourceBuffer.EmplInf)
            If moSpecLim.User > 0 Then moSpecLim.UserFlag = SQLFlagConstants.UpdateField
        End If

        ' The result of the add becomes the result of ProcessIDEF and therefore of Save.
        Return AddSpecLim()

    End Function

#End Region

#Region " Process Name Methods "

    ''' <summary>
    ''' Part is required, and an empty name fails with scPartMissing. An existing part is used as
    ''' found, without checking its group. The group is needed, and then found or added, only when
    ''' the part itself must be added, and its Ptgp becomes the new part's group.
    ''' </summary>
    Private Function FindAddPart(ByVal Name As String, ByVal Group As String) As Boolean
        If FixName(Name) = False Then
            menumStatusCode = StatusCodes.scPartMissing
            Return False
        ElseIf FindPartDatBuffer(moDatabase, Name, moResourceBuffer.PartDat) = False Then
            If FixName(Group) = False Then
                menumStatusCode = StatusCodes.scPartGroupUndefined
                Return False
            ElseIf FindPartGrpBuffer(moDatabase, Group, moResourceBuffer.PartGrp) = False Then
                If AddPartGrpBuffer(moDatabase, Group, moResourceBuffer.PartGrp) = False Then
                    menumStatusCode = StatusCodes.scPartGroupFindAddFailed
                    Return False
                End If
            End If
            ' Reads the group id from the PartGrp entry that the group find or add above filled.
            If AddPartDatBuffer(moDatabase, Name, moResourceBuffer.PartGrp.Ptgp, moResourceBuffer.PartDat) = False Then
                menumStatusCode = StatusCodes.scPartFindAddFailed
                Return False
            End If
        End If

        ' Whichever path ran, the PartDat entry now holds the part whose id goes into the key.
        moSpecLim.Part = moResourceBuffer.PartDat.Part
        Return True
    End Function

    ''' <summary>
    ''' Same scheme as FindAddPart, except that the test type is passed to the add. It is used only
    ''' when a new test is created, so an existing test keeps its stored type.
    ''' </summary>
    Private Function FindAddTest(ByVal Name As String, ByVal Group As String, ByVal TestType As Integer) As Boolean
        If FixName(Name) = False Then
            menumStatusCode = StatusCodes.scTestUndefined
            Return False
        ElseIf FindTestDatBuffer(moDatabase, Name, moResourceBuffer.TestDat) = False Then
            If FixName(Group) = False Then
                menumStatusCode = StatusCodes.scTestGroupUndefined
                Return False
            ElseIf FindTestGrpBuffer(moDatabase, Group, moResourceBuffer.TestGrp) = False Then
                If AddTestGrpBuffer(moDatabase, Group, moResourceBuffer.TestGrp) = False Then
                    menumStatusCode = StatusCodes.scTestGroupFindAddFailed
                    Return False
                End If
            End If
            If AddTestDatBuffer(moDatabase, Name, moResourceBuffer.TestGrp.Tsgp, TestType, moResourceBuffer.TestDat) = False Then
                menumStatusCode = StatusCodes.scTestFindAddFailed
                Return False
            End If
        End If

        moSpecLim.Test = moResourceBuffer.TestDat.Test
        Return True
    End Function

    ''' <summary>
    ''' Unlike part and test, job is optional: an empty or missing name sets the key to 0 and
    ''' succeeds. A named job that must be added still needs a group.
    ''' </summary>
    Private Function FindAddJob(ByVal Name As String, ByVal Group As String) As Boolean
        If FixName(Name) = False Then
            moSpecLim.Job = 0
            Return True
        ElseIf FindJobDatBuffer(moDatabase, Name, moResourceBuffer.JobDat) = False Then
            If FixName(Group) = False Then
                menumStatusCode = StatusCodes.scJobGroupUndefined
                Return False
            ElseIf FindJobGrpBuffer(moDatabase, Group, moResourceBuffer.JobGrp) = False Then
                If AddJobGrpBuffer(moDatabase, Group, moResourceBuffer.JobGrp) = False Then
                    menumStatusCode = StatusCodes.scJobGroupFindAddFailed
                    Return False
                End If
            End If
            If AddJobDatBuffer(moDatabase, Name, moResourceBuffer.JobGrp.Jbgp, moResourceBuffer.JobDat) = False Then
                menumStatusCode = StatusCodes.scJobFindAddFailed
                Return False
            End If
        End If

        moSpecLim.Job = moResourceBuffer.JobDat.Job
        Return True
    End Function

    ''' <summary>
    ''' Processes follow the same optional scheme as jobs, with an empty name giving key 0.
    ''' </summary>
    Private Function FindAddProcess(ByVal Name As String, ByVal Group As String) As Boolean
        If FixName(Name) = False Then
            moSpecLim.Prcs = 0
            Return True
        ElseIf FindPrcsDatBuffer(moDatabase, Name, moResourceBuffer.PrcsDat) = False Then
            If FixName(Group) = False Then
                menumStatusCode = StatusCodes.scProcessGroupUndefined
                Return False
            ElseIf FindPrcsGrpBuffer(moDatabase, Group, moResourceBuffer.PrcsGrp) = False Then
                If AddPrcsGrpBuffer(moDatabase, Group, moResourceBuffer.PrcsGrp) = False Then
                    menumStatusCode = StatusCodes.scProcessGroupFindAddFailed
                    Return False
                End If
            End If
            If AddPrcsDatBuffer(moDatabase, Name, moResourceBuffer.PrcsGrp.Prgp, moResourceBuffer.PrcsDat) = False Then
                menumStatusCode = StatusCodes.scProcessFindAddFailed
                Return False
            End If
        End If

        moSpecLim.Prcs = moResourceBuffer.PrcsDat.Prcs
        Return True
    End Function

    ''' <summary>
    ''' Lots are looked up within moSpecLim.Part, so the same lot name under another part is a
    ''' separate entry, and FindAddPart must have run first.
    ''' </summary>
    Private Function FindAddLot(ByVal Name As String) As Boolean
        'There is no group for lots
        If FixName(Name) = False Then
            moSpecLim.Lot = 0
            Return True
        ElseIf FindPartLotBuffer(moDatabase, Name, moSpecLim.Part, moResourceBuffer.PartLot) = False Then
            If AddPartLotBuffer(moDatabase, Name, moSpecLim.Part, moResourceBuffer.PartLot) = False Then
                menumStatusCode = StatusCodes.scLotFindAddFailed
                Return False
            End If
        End If

        moSpecLim.Lot = moResourceBuffer.PartLot.Lot
        Return True
    End Function

    ''' <summary>
    ''' Revisions are also scoped to the current part, and the id read back is Ptrv.
    ''' </summary>
    Private Function FindAddRev(ByVal Name As String) As Boolean
        'There is no group for revisions
        If FixName(Name) = False Then
            moSpecLim.Rev = 0
            Return True
        ElseIf FindPartRevBuffer(moDatabase, Name, moSpecLim.Part, moResourceBuffer.PartRev) = False Then
            If AddPartRevBuffer(moDatabase, Name, moSpecLim.Part, moResourceBuffer.PartRev) = False Then
                menumStatusCode = StatusCodes.scRevFindAddFailed
                Return False
            End If
        End If

        moSpecLim.Rev = moResourceBuffer.PartRev.Ptrv
        Return True
    End Function

    ''' <summary>
    ''' Limit types are optional and are looked up by name only, with no part or group.
    ''' </summary>
    Private Function FindAddLTyp(ByVal Name As String) As Boolean
        'There is no group for limit types
        If FixName(Name) = False Then
            moSpecLim.Ltyp = 0
            Return True
        ElseIf FindLimTypBuffer(moDatabase, Name, moResourceBuffer.LimTyp) = False Then
            If AddLimTypBuffer(moDatabase, Name, moResourceBuffer.LimTyp) = False Then
                menumStatusCode = StatusCodes.scLTypFindAddFailed
                Return False
            End If
        End If

        moSpecLim.Ltyp = moResourceBuffer.LimTyp.Ltyp
        Return True
    End Function

    ''' <summary>
    ''' Normalizes Name in place: Nothing or a blank name gives False, and any other name is trimmed
    ''' and cut to at most 31 characters. For example, "  Bore Diameter  " becomes "Bore Diameter",
    ''' and a 40-character name keeps its first 31. Callers pass their own ByVal copy, so the IDEF
    ''' object's text is not changed, but the shortened name is the one found or added.
    ''' </summary>
    Private Function FixName(ByRef Name As String) As Boolean
        If Name Is Nothing Then Return False

        Name = Trim(Name)
        If Name.Length = 0 Then
            Return False
        ElseIf Name.Length > 31 Then
            Name = Mid(Name, 1, 31)
        End If

        Return True
    End Function

#End Region

#Region " SpecLim methods "

    ''' <summary>
    ''' Resets every flag and then marks the seven key ids WhereEqual, so Find matches on the ids
    ''' the lookups stored, including 0 for empty optional keys; no other field is part of the
    ''' match.
    ''' </summary>
    Private Function FindSpecLim() As Boolean
        moSpecLim.InitializeFlags(SQLFlagConstants.NoSQLFlags)
        moSpecLim.PartFlag = SQLFlagConstants.WhereEqual
        moSpecLim.PrcsFlag = SQLFlagConstants.WhereEqual
        moSpecLim.TestFlag = SQLFlagConstants.WhereEqual
        moSpecLim.JobFlag = SQLFlagConstants.WhereEqual
        moSpecLim.LotFlag = SQLFlagConstants.WhereEqual
        moSpecLim.RevFlag = SQLFlagConstants.WhereEqual
        moSpecLim.LtypFlag = SQLFlagConstants.WhereEqual

        Return moSpecLim.Find(moDatabase, 0)
    End Function

    ''' <summary>
    ''' An add can fail with a False result or with an exception, and both set scAddSpecLimFailed;
    ''' only the exception path keeps its own message in the details.
    ''' </summary>
    Private Function AddSpecLim() As Boolean

        Try
            ' NoAutomaticDate is passed after ProcessIDEF has set Crtm and Edtm explicitly.
            If moSpecLim.Add(moDatabase, DatabaseAddConstants.NoAutomaticDate) = False Then
                menumStatusCode = StatusCodes.scAddSpecLimFailed
                mstrStatusDetails = "See iiwDBLib.log for more details."
                Return False
            End If
        Catch ex As Exception
            menumStatusCode = StatusCodes.scAddSpecLimFailed
            mstrStatusDetails = ex.Message
            Return False
        End Try

        menumStatusCode = StatusCodes.scAddSuccessful
        ' The details include the spec number now held in moSpecLim, which Save also returns.
        mstrStatusDetails = "Added SpecLim: " & moSpecLim.Spec

        Return True
    End Function

    ''' <summary>
    ''' Edits the record that FindSpecLim found and reports failures the same way as AddSpecLim.
    ''' </summary>
    Private Function UpdateSpecLim() As Boolean

        Try
            ' After the edit branch's InitializeFlags, SpecFlag is the only WhereEqual flag. The
            ' record is therefore identified by the spec number that FindSpecLim loaded, not by
            ' the key ids.
            moSpecLim.SpecFlag = SQLFlagConstants.WhereEqual
            If moSpecLim.Edit(moDatabase) = False Then
                menumStatusCode = StatusCodes.scEditSpecLimFailed
                mstrStatusDetails = "See iiwDBLib.log for more details."
                Return False
            End If
        Catch ex As Exception
            menumStatusCode = StatusCodes.scEditSpecLimFailed
            mstrStatusDetails = ex.Message
            Return False
        End Try

        menumStatusCode = StatusCodes.scEditSuccesful
        mstrStatusDetails = "Updated SpecLim: " & moSpecLim.Spec

        Return True
    End Function

#End Region

#Region " Processing methods "

    ''' <summary>
    ''' Used for the capability settings of a new record, where Nothing or NaN gives DefaultValue.
    ''' For example, a Cp of Nothing gives 1.667, and a Cp of 2.0 gives 2.0.
    ''' </summary>
    Private Function GetNullableValue(ByVal Value As Double?, ByVal DefaultValue As Double) As Double
        If Value Is Nothing Then Return DefaultValue

        If Double.IsNaN(CType(Value, Double)) Then
            Return DefaultValue
        Else
            Return CType(Value, Double)
        End If
    End Function

    ''' <summary>
    ''' Integer inputs cannot be NaN, so only Nothing falls back to the default.
    ''' </summary>
    Private Function GetNullableValue(ByVal Value As Integer?, ByVal DefaultValue As Integer) As Integer
        If Value Is Nothing Then Return DefaultValue Else Return CType(Value, Integer)
    End Function

    Private Function GetNullableValue(ByVal Value As String) As String
        If Value Is Nothing Then Return "" Else Return Value
    End Function

    ''' <summary>
    ''' Returns 0 for Nothing or NaN and ORs UseFlag into EFlag only for a real number. A limit
    ''' stored as 0 because it was missing is therefore told apart from a real 0 by its use bit,
    ''' since Value 0.0 still sets the bit.
    ''' </summary>
    Private Function GetNullableValue(ByVal Value As Double?, ByRef EFlag As Integer, ByVal UseFlag As SpecLimUseConstants) As Double
        If Value Is Nothing Then Return 0

        If Double.IsNaN(CType(Value, Double)) = True Then
            Return 0
        Else
            EFlag = EFlag Or UseFlag
            Return CType(Value, Double)
        End If
    End Function

    ''' <summary>
    ''' ORs UseFlag into AFlag only when Value is True, and returns False for Nothing.
    ''' </summary>
    Private Function GetNullableValue(ByVal Value As Boolean?, ByRef AFlag As Integer, ByVal UseFlag As SpecLimUseConstants) As Boolean
        If Value Is Nothing Then Return False

        If CType(Value, Boolean) Then AFlag = AFlag Or UseFlag
        Return CType(Value, Boolean)
    End Function

    ''' <summary>
    ''' In VB, comparing a String to Nothing with = is True both for Nothing and for an empty
    ''' string, so neither counts as a new value and an empty input never erases stored text.
    ''' </summary>
    Private Function UpdateValue(ByVal NewValue As String, ByVal OriginalValue As String) As Boolean
        If NewValue = Nothing Then
            Return False
        ElseIf NewValue <> OriginalValue Then
            mboolUpdate = True
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' NewValue is not Nothing after the first test, so the lifted &lt;&gt; gives True or False,
    ''' never Nothing; a difference sets mboolUpdate.
    ''' </summary>
    Private Function UpdateValue(ByVal NewValue As Integer?, ByVal OriginalValue As Integer) As Boolean
        If NewValue Is Nothing Then Return False

        Dim boolCheck As Boolean? = CType(NewValue, Integer?) <> OriginalValue
        If boolCheck = True Then
            mboolUpdate = True
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' NaN is treated like Nothing and never counts as a change, so the edit branch handles NaN
    ''' inputs only through the use bits.
    ''' </summary>
    Private Function UpdateValue(ByVal NewValue As Double?, ByVal OriginalValue As Double) As Boolean
        If NewValue Is Nothing Then
            Return False
        ElseIf Double.IsNaN(CType(NewValue, Double)) Then
            Return False
        End If

        Dim boolCheck As Boolean? = CType(NewValue, Double?) <> OriginalValue
        If boolCheck = True Then
            mboolUpdate = True
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Used for the NaN-against-use-bit tests and for the alarm tests. A supplied value that
    ''' differs sets mboolUpdate even though no value field changes, so a bit change alone causes an
    ''' edit.
    ''' </summary>
    Private Function UpdateValue(ByVal NewValue As Boolean?, ByVal OriginalValue As Boolean) As Boolean
        If NewValue Is Nothing Then Return False

        Dim boolCheck As Boolean? = CType(NewValue, Boolean?) <> OriginalValue
        If boolCheck = True Then
            mboolUpdate = True
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' XOR flips each bit set in Bit and leaves the others, and applying the same Bit twice
    ''' restores Value.
    ''' </summary>
    Private Function ToggleBits(ByVal Value As Integer, ByVal Bit As Integer) As Integer
        Return Value Xor Bit
    End Function

#End Region

#Region " Status codes "

    ''' <summary>
    ''' Members are numbered from 0 in declaration order, so this order fixes the numbers StatusCode
    ''' returns and the number the Case Else text shows.
    ''' </summary>
    Public Enum StatusCodes
        scNone
        scNoDatabase
        scNoConnection
        scLostConnection
        scPartGroupUndefined
        scPartGroupFindAddFailed
        scPartMissing
        scPartFindAddFailed
        scTestGroupUndefined
        scTestGroupFindAddFailed
        scTestUndefined
        scTestFindAddFailed
        scJobGroupUndefined
        scJobGroupFindAddFailed
        scJobFindAddFailed
        scProcessGroupUndefined
        scProcessGroupFindAddFailed
        scProcessFindAddFailed
        scLotFindAddFailed
        scRevFindAddFailed
        scLTypFindAddFailed
        scAddSpecLimFailed
        scEditSpecLimFailed
        scNoChangeRequired
        scAddSuccessful
        scEditSuccesful
    End Enum
#End Region

#Region " IDisposable Support "

    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Dispose(True) runs first, and then SuppressFinalize tells the runtime not to run a
        ' finalizer for this object.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

End Class

End Namespace
