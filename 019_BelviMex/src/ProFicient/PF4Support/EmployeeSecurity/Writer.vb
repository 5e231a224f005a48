' Saves one SecurityInformation value to the database as an EmplSec row plus two EmplXtr rows, one
' for language and one for access timeout. Save first checks the connection, then fills three
' reusable record objects held in fields. It compares each one with the stored row and adds, edits
' or, for language only, deletes as needed. Database must be set before Save; ResourceBuffer is
' created on demand. Save returns the employee number, or 0 with StatusCode and StatusDescription
' telling why. Dispose releases the three COM record objects.
Option Strict On
Option Explicit On

Imports BelviMex.Interop
Imports IDEF = BelviMex.IDEF.Toolkit


Namespace ProFicient.PF4Support.EmployeeSecurity

    ''' <summary>
    ''' Holds one set of record objects that every Save call refills, so a single instance should
    ''' not run two Save calls at once.
    ''' </summary>
    Public Class Writer
        Implements IDisposable

        ''' <summary>
        ''' Set only through the Database property; Nothing here makes Save stop with scNoDatabase.
        ''' </summary>
        Private moDatabase As quameTo.Database
        ''' <summary>
        ''' Created once in the constructor and refilled by BuildTableObjects on every Save; its
        ''' Empl value becomes Save's return value.
        ''' </summary>
        Private moEmplSec As quameTo.EmplSec
        ''' <summary>
        ''' Both EmplXtr objects address a row by the pair Empl and Typ, and they differ only in the
        ''' Typ that BuildTableObjects assigns.
        ''' </summary>
        Private moEmplXtrLanguage As quameTo.EmplXtr
        Private moEmplXtrAccess As quameTo.EmplXtr
        ''' <summary>
        ''' Supplies the EmplInf and SecuInf buffers used for the lookups in BuildTableObjects.
        ''' </summary>
        Private moResourceBuffer As ResourceBuffer

        ''' <summary>
        ''' Set by each failing step of Save and reset to scNone at the start of every call;
        ''' StatusDescription turns it into text.
        ''' </summary>
        Public Enum StatusCodes
            scNone
            scNoDatabase
            scNoConnection
            scLostConnection
            scEmplINfNotFound
            scSecuInfNotFound
            scAddEmplSecFailed
            scEditEmplSecFailed
            scAddEmplXtrFailed
            scEditEmplXtrFailed
            scAddSuccessful
            scEditSuccesful
            scNoChangeRequired
        End Enum

        ''' <summary>
        ''' Decision returned by each CompareRecord overload and acted on by Save; arNone means the
        ''' stored row already matches.
        ''' </summary>
        Private Enum ActionResults
            arNone
            arAdd
            arUpdate
            arDelete
        End Enum

        Private menumStatusCode As StatusCodes
        ''' <summary>
        ''' Extra text that StatusDescription adds in parentheses; empty means nothing is added.
        ''' </summary>
        Private mstrStatusDetails As String = ""

        ''' <summary>
        ''' Database and ResourceBuffer are not set here and must be assigned or created before Save
        ''' can succeed.
        ''' </summary>
        Public Sub New()

            moEmplSec = New quameTo.EmplSec
            moEmplXtrLanguage = New quameTo.EmplXtr
            moEmplXtrAccess = New quameTo.EmplXtr

        End Sub

        ''' <summary>
        ''' Empties the three record objects without releasing them, so the instance can still be
        ''' used.
        ''' </summary>
        Public Sub Clear()

            If moEmplSec IsNot Nothing Then
                moEmplSec.Clear()
            End If

            If moEmplXtrLanguage IsNot Nothing Then
                moEmplXtrLanguage.Clear()
            End If
            If moEmplXtrAccess IsNot Nothing Then
                moEmplXtrAccess.Clear()
            End If

        End Sub

        ''' <summary>
        ''' Called only from Dispose; the three record objects cannot be used once they are
        ''' released.
        ''' </summary>
        Private Sub ReleaseObjects()

            If moEmplSec IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moEmplSec)
            End If

            If moEmplXtrLanguage IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moEmplXtrLanguage)
            End If
            If moEmplXtrAccess IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(moEmplXtrAccess)
            End If

        End Sub

        Public ReadOnly Property StatusCode() As StatusCodes
            Get
                Return menumStatusCode
            End Get
        End Property

        ''' <summary>
        ''' Example: scEmplINfNotFound with details "&lt;Epid&gt;42&lt;/Epid&gt; " gives "Employee
        ''' Information not found (&lt;Epid&gt;42&lt;/Epid&gt; )". An enum value outside the listed
        ''' cases gives its number in the text and leaves the details out.
        ''' </summary>
        Public ReadOnly Property StatusDescription() As String
            Get
                Dim strDescription As String = ""

                If mstrStatusDetails.Length <> 0 Then
                    strDescription = " (" & mstrStatusDetails & ")"
                End If

                Select Case menumStatusCode
                    Case StatusCodes.scNone
                        Return "No Error Encountered" & strDescription
                    Case StatusCodes.scNoDatabase
                        Return "Invalid Database Object" & strDescription
                    Case StatusCodes.scNoConnection
                        Return "No Database Connection" & strDescription
                    Case StatusCodes.scLostConnection
                        Return "Lost Database Connection" & strDescription
                    Case StatusCodes.scEmplINfNotFound
                        Return "Employee Information not found" & strDescription
                    Case StatusCodes.scSecuInfNotFound
                        Return "Security Role not found" & strDescription
                    Case StatusCodes.scAddEmplSecFailed
                        Return "Unable to Add Employee Security" & strDescription
                    Case StatusCodes.scEditEmplSecFailed
                        Return "Unable to Edit Employee Security" & strDescription
                    Case StatusCodes.scAddEmplXtrFailed
                        Return "Unable to Add Employee Extra" & strDescription
                    Case StatusCodes.scEditEmplXtrFailed
                        Return "Unable to Edit Employee Extra" & strDescription
                    Case StatusCodes.scAddSuccessful
                        Return "Added successfully" & strDescription
                    Case StatusCodes.scEditSuccesful
                        Return "Edited succesfully" & strDescription
                    Case StatusCodes.scNoChangeRequired
                        Return "No change required" & strDescription
                    Case Else
                        Return "Unknown Error (" & CStr(CInt(menumStatusCode)) & ")"
                End Select
            End Get
        End Property

        ''' <summary>
        ''' The getter creates a buffer when none is set, so callers can read it without assigning
        ''' one first.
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
        ''' The getter returns the typed field as Object, so callers can pass it on without
        ''' referring to the quameTo types.
        ''' </summary>
        Public Property Database() As Object
            Get
                Return moDatabase
            End Get
            Set(ByVal value As Object)
                ' Nothing is accepted. Any other object must be an quameTo.Database or CType
                ' throws.
                moDatabase = CType(value, quameTo.Database)
            End Set
        End Property

        ''' <summary>
        ''' Returns the employee number from the EmplSec record on success and 0 on any failure. The
        ''' three records are handled in a fixed order and each failure returns at once; rows
        ''' already written are not undone here. A success leaves StatusCode at scNone.
        ''' </summary>
        Public Function Save(ByVal SecurityInformation As Global.BelviMex.IDEF.Toolkit.EmployeeSecurity.SecurityInformation) As Integer

            ' BuildTableObjects reads moResourceBuffer.EmplInf and SecuInf directly, so the buffer
            ' must exist before that call.
            If moResourceBuffer Is Nothing Then
                moResourceBuffer = New ResourceBuffer
            End If

            menumStatusCode = StatusCodes.scNone
            mstrStatusDetails = ""
            If ValidateDatabase() = False Then
                Return 0
            End If

            If BuildTableObjects(SecurityInformation) = False Then
                Return 0
            End If

            ' The EmplSec row is written first; it carries the employee number that both EmplXtr
            ' rows key on.
            Select Case CompareRecord(moEmplSec)
                Case ActionResults.arAdd
                    If AddRecord(moEmplSec) = False Then Return 0
                Case ActionResults.arUpdate
                    If EditRecord(moEmplSec) = False Then Return 0
            End Select

            Select Case CompareRecord(moEmplXtrLanguage)
                Case ActionResults.arAdd
                    If AddRecord(moEmplXtrLanguage) = False Then Return 0
                Case ActionResults.arUpdate
                    If EditRecord(moEmplXtrLanguage) = False Then Return 0
                ' A stored language row is removed when the incoming language string is empty.
                Case ActionResults.arDelete
                    'Should remove language from security information
                    If DeleteRecord(moEmplXtrLanguage) = False Then Return 0
            End Select

            ' CompareRecord never returns arDelete for the access-timeout type, so only add and
            ' update are handled here.
            Select Case CompareRecord(moEmplXtrAccess)
                Case ActionResults.arAdd
                    If AddRecord(moEmplXtrAccess) = False Then Return 0
                Case ActionResults.arUpdate
                    If EditRecord(moEmplXtrAccess) = False Then Return 0
            End Select

            Return moEmplSec.Empl

        End Function

        ''' <summary>
        ''' Runs three checks in order and sets the status of the first one that fails. A missing
        ''' object, a closed connection and a failed CheckConnection(False) each give their own
        ''' code.
        ''' </summary>
        Private Function ValidateDatabase() As Boolean
            If moDatabase Is Nothing Then
                menumStatusCode = StatusCodes.scNoDatabase
                Return False
            End If

            If Not moDatabase.IsConnected Then
                menumStatusCode = StatusCodes.scNoConnection
                Return False
            End If

            If Not moDatabase.CheckConnection(False) Then
                menumStatusCode = StatusCodes.scLostConnection
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Fills the three record objects from SecurityInformation. It returns False and sets a
        ''' status with the missing key as detail when the employee or the role cannot be found.
        ''' Lookups come first, so a failure leaves no partly built EmplSec.
        ''' </summary>
        Private Function BuildTableObjects(ByVal SecurityInformation As Global.BelviMex.IDEF.Toolkit.EmployeeSecurity.SecurityInformation) As Boolean
            moEmplSec.Clear()

            If DatabaseSupport.FindEmplInfBuffer(moDatabase, SecurityInformation.Epid, moResourceBuffer.EmplInf) = True Then
                ' The employee number is copied out before EmplInf is reused below for the User
                ' lookup, which would overwrite the buffer.
                moEmplSec.Empl = moResourceBuffer.EmplInf.Empl
            Else
                menumStatusCode = StatusCodes.scEmplINfNotFound
                mstrStatusDetails = (Replace("<Epid>x</Epid> ", "x", SecurityInformation.Epid))
                Return False
            End If

            If DatabaseSupport.FindSecuInfBuffer(moDatabase, SecurityInformation.Role, moResourceBuffer.SecuInf) = True Then
                moEmplSec.Secu = moResourceBuffer.SecuInf.Secu
            Else
                menumStatusCode = StatusCodes.scSecuInfNotFound
                mstrStatusDetails = (Replace("<Role>x</Role> ", "x", SecurityInformation.Role))
                Return False
            End If

            moEmplSec.Code = SecurityInformation.Code
            moEmplSec.Pwd = SecurityInformation.Pwd
            moEmplSec.Chtm = SecurityInformation.ChangeTimeUTC
            moEmplSec.Actm = SecurityInformation.AccessTimeUTC
            moEmplSec.Rtry = SecurityInformation.RetryCount
            moEmplSec.Rttm = SecurityInformation.RetryTimeUTC
            moEmplSec.Locked = SecurityInformation.LockTimeUTC

            ' Crtm and Edtm default to the current UTC time. The code below replaces them only
            ' when the input holds a date after the cutoff literal, so an unset date keeps the
            ' current time.
            moEmplSec.Crtm = Now.ToUniversalTime
            moEmplSec.Edtm = Now.ToUniversalTime
            ' Edtm is always marked for update, while Crtm gets its flag only when the input
            ' supplies one.
            moEmplSec.EdtmFlag = quameTo.SQLFlagConstants.UpdateField

            If SecurityInformation.Crtm > #1/1/1970# Then
                moEmplSec.Crtm = SecurityInformation.Crtm
                moEmplSec.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            If SecurityInformation.Edtm > #1/1/1970# Then
                moEmplSec.Edtm = SecurityInformation.Edtm
            End If

            ' An empty User string leaves User unset. Otherwise the returned id is used, and its
            ' update flag is set only when the id is positive.
            If SecurityInformation.User.Length > 0 Then
                moEmplSec.User = DatabaseSupport.FindAddEmplBuffer(moDatabase, SecurityInformation.User, moResourceBuffer.EmplInf)
                If moEmplSec.User > 0 Then
                    moEmplSec.UserFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            End If

            moEmplXtrLanguage.Clear()
            moEmplXtrLanguage.Empl = moEmplSec.Empl
            moEmplXtrLanguage.Typ = CInt(quameTo.EmplXtrTypeConstants.eptLanguage)
            ' An empty Language makes CompareRecord skip the add or choose delete.
            moEmplXtrLanguage.Str1 = SecurityInformation.Language


            moEmplXtrAccess.Empl = moEmplSec.Empl
            moEmplXtrAccess.Typ = CInt(quameTo.EmplXtrTypeConstants.eptAccessTimeout)
            ' Var2 holds the whole seconds between the cutoff literal and TempAccess; one day
            ' after the cutoff gives 86400. CInt throws for spans past the Integer range, and that
            ' exception is not caught in this method. A TempAccess not after the cutoff stores No
            ' and 0.
            If SecurityInformation.TempAccess > #1/1/1970# Then
                moEmplXtrAccess.Var1 = CInt(quameTo.YesNoConstants.Yes)
                moEmplXtrAccess.Var2 = CInt(DateDiff(DateInterval.Second, #1/1/1970#, SecurityInformation.TempAccess))
            Else
                moEmplXtrAccess.Var1 = CInt(quameTo.YesNoConstants.No)
                moEmplXtrAccess.Var2 = 0
            End If
            Return True
        End Function

        ''' <summary>
        ''' Adds the EmplSec row with NoAutomaticDate. Both a False result and an exception map to
        ''' scAddEmplSecFailed; only the exception adds detail text.
        ''' </summary>
        Private Function AddRecord(ByVal EmplSec As quameTo.EmplSec) As Boolean
            Try
                If Not EmplSec.Add(moDatabase, quameTo.DatabaseAddConstants.NoAutomaticDate) Then
                    menumStatusCode = StatusCodes.scAddEmplSecFailed
                    mstrStatusDetails = ""
                    Return False
                End If
            Catch ex As Exception
                menumStatusCode = StatusCodes.scAddEmplSecFailed
                mstrStatusDetails = "AddEvntInf: Unexpected Error:" & ex.Message
                Return False
            End Try

            Return True
        End Function

        ''' <summary>
        ''' Adds only the two known Typ values and turns any other Typ into scAddEmplXtrFailed. The
        ''' Typ goes in the details, and exceptions are reported the same way without their message.
        ''' </summary>
        Private Function AddRecord(ByVal EmplXtr As quameTo.EmplXtr) As Boolean
            Try
                Select Case EmplXtr.Typ
                    Case CInt(quameTo.EmplXtrTypeConstants.eptLanguage), CInt(quameTo.EmplXtrTypeConstants.eptAccessTimeout)
                        If Not EmplXtr.Add(moDatabase, CType(0, quameTo.DatabaseAddConstants)) Then
                            menumStatusCode = StatusCodes.scAddEmplXtrFailed
                            mstrStatusDetails = "EmplXtr.Add Failed: EMPLXTR.TYP = " & EmplXtr.Typ
                            Return False
                        End If
                    Case Else
                        menumStatusCode = StatusCodes.scAddEmplXtrFailed
                        mstrStatusDetails = "Unexpected Value: EMPLXTR.TYP = " & EmplXtr.Typ
                        Return False
                End Select
            Catch ex As Exception
                menumStatusCode = StatusCodes.scAddEmplXtrFailed
                mstrStatusDetails = "Unexpected Error: EMPLXTR.TYP = " & EmplXtr.Typ
                Return False
            End Try

            Return True

        End Function

        ''' <summary>
        ''' Updates the row matched by Empl alone. Edtm, plus Crtm and User when set, were flagged
        ''' in BuildTableObjects, so they join this update through the same object.
        ''' </summary>
        Private Function EditRecord(ByVal EmplSec As quameTo.EmplSec) As Boolean

            Try
                EmplSec.EmplFlag = quameTo.SQLFlagConstants.WhereEqual
                EmplSec.ActmFlag = quameTo.SQLFlagConstants.UpdateField
                EmplSec.ChtmFlag = quameTo.SQLFlagConstants.UpdateField
                EmplSec.CodeFlag = quameTo.SQLFlagConstants.UpdateField
                EmplSec.LockedFlag = quameTo.SQLFlagConstants.UpdateField
                EmplSec.PwdFlag = quameTo.SQLFlagConstants.UpdateField
                EmplSec.RtryFlag = quameTo.SQLFlagConstants.UpdateField
                EmplSec.RttmFlag = quameTo.SQLFlagConstants.UpdateField
                EmplSec.SecuFlag = quameTo.SQLFlagConstants.UpdateField

                If Not EmplSec.Edit(moDatabase) Then
                    menumStatusCode = StatusCodes.scEditEmplSecFailed
                    Return False
                End If
            Catch ex As Exception
                menumStatusCode = StatusCodes.scEditEmplSecFailed
                mstrStatusDetails = "EditEmplSec: Unexpected Error:" & ex.Message
                Return False
            End Try
            Return True

        End Function

        ''' <summary>
        ''' Matches the row on Empl and Typ and flags only the fields the type uses: Str1 for
        ''' language, Var1 and Var2 for access timeout. Any other Typ is edited with no update field
        ''' flagged.
        ''' </summary>
        Private Function EditRecord(ByVal EmplXtr As quameTo.EmplXtr) As Boolean

            Try
                EmplXtr.EmplFlag = quameTo.SQLFlagConstants.WhereEqual
                EmplXtr.TypFlag = quameTo.SQLFlagConstants.WhereEqual

                Select Case EmplXtr.Typ
                    Case CInt(quameTo.EmplXtrTypeConstants.eptLanguage)
                        EmplXtr.Str1Flag = quameTo.SQLFlagConstants.UpdateField
                    Case CInt(quameTo.EmplXtrTypeConstants.eptAccessTimeout)
                        EmplXtr.Var1Flag = quameTo.SQLFlagConstants.UpdateField
                        EmplXtr.Var2Flag = quameTo.SQLFlagConstants.UpdateField
                End Select

                If Not EmplXtr.Edit(moDatabase) Then
                    menumStatusCode = StatusCodes.scEditEmplXtrFailed
                    mstrStatusDetails = "EMPL_XTR.F_TYP=" & EmplXtr.Typ
                    Return False
                End If
            Catch ex As Exception
                menumStatusCode = StatusCodes.scEditEmplXtrFailed
                mstrStatusDetails = "EditEvntXtr: Unexpected Error:" & ex.Message
                Return False
            End Try
            Return True

        End Function

        ''' <summary>
        ''' Uses a new object that holds only Empl and Typ as equality conditions, so the caller's
        ''' object and its flags stay unchanged. The temporary object is released in Finally on
        ''' every path.
        ''' </summary>
        Private Function DeleteRecord(ByVal EmplXtr As quameTo.EmplXtr) As Boolean
            Dim emweEmplXtr As quameTo.EmplXtr = Nothing
            Try
                emweEmplXtr = New quameTo.EmplXtr
                emweEmplXtr.Empl = EmplXtr.Empl
                emweEmplXtr.EmplFlag = quameTo.SQLFlagConstants.WhereEqual
                emweEmplXtr.Typ = EmplXtr.Typ
                emweEmplXtr.TypFlag = quameTo.SQLFlagConstants.WhereEqual
                If Not emweEmplXtr.Delete(moDatabase) Then
                    menumStatusCode = StatusCodes.scEditEmplXtrFailed
                    mstrStatusDetails = "Unable remove EMPL_XTR."
                    Return False
                End If
            Catch ex As Exception
                menumStatusCode = StatusCodes.scEditEmplXtrFailed
                mstrStatusDetails = "Unable remove EMPL_XTR."
                Return False
            Finally
                If emweEmplXtr IsNot Nothing Then
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(emweEmplXtr)
                End If
            End Try
            Return True
        End Function

        ''' <summary>
        ''' Decides add or update for EmplSec. A missing row, marked by Empl 0 from FindEmplSec,
        ''' means add. Any difference in Actm, Chtm, Code, Locked, Pwd, Rtry, Rttm or Secu means
        ''' update. Code and Pwd are compared without regard to case, so "Abc" against "abc" gives
        ''' arNone. Edtm, Crtm and User are not compared.
        ''' </summary>
        Private Function CompareRecord(ByVal EmplSec As quameTo.EmplSec) As ActionResults
            Dim emelRecord As quameTo.EmplSec

            emelRecord = FindEmplSec(EmplSec.Empl)

            Try
                If emelRecord.Empl = 0 Then
                    Return ActionResults.arAdd
                End If

                If emelRecord.Actm <> EmplSec.Actm Then
                    Return ActionResults.arUpdate
                End If
                If emelRecord.Chtm <> EmplSec.Chtm Then
                    Return ActionResults.arUpdate
                End If
                If StrComp(emelRecord.Code, EmplSec.Code, CompareMethod.Text) <> 0 Then
                    Return ActionResults.arUpdate
                End If
                If emelRecord.Locked <> EmplSec.Locked Then
                    Return ActionResults.arUpdate
                End If
                If StrComp(emelRecord.Pwd, EmplSec.Pwd, CompareMethod.Text) <> 0 Then
                    Return ActionResults.arUpdate
                End If
                If emelRecord.Rtry <> EmplSec.Rtry Then
                    Return ActionResults.arUpdate
                End If
                If emelRecord.Rttm <> EmplSec.Rttm Then
                    Return ActionResults.arUpdate
                End If
                If emelRecord.Secu <> EmplSec.Secu Then
                    Return ActionResults.arUpdate
                End If
            Catch ex As Exception
            Finally
                System.Runtime.InteropServices.Marshal.ReleaseComObject(emelRecord)
            End Try

            Return ActionResults.arNone
        End Function

        ''' <summary>
        ''' A stored row is treated as missing when its Xtra is 0. With no row, language is added
        ''' only when Str1 is non-empty, and access timeout is always added. With a row, an empty
        ''' language means delete, and a case-insensitive difference in Str1 means update. For
        ''' access timeout, a change in Var1 or Var2 means update.
        ''' </summary>
        Private Function CompareRecord(ByVal EmplXtr As quameTo.EmplXtr) As ActionResults
            Dim emelRecord As quameTo.EmplXtr

            emelRecord = FindEmplXtr(EmplXtr.Empl, EmplXtr.Typ)
            Try
                If emelRecord.Xtra = 0 Then
                    Select Case EmplXtr.Typ
                        Case CInt(quameTo.EmplXtrTypeConstants.eptLanguage)
                            If EmplXtr.Str1.Length > 0 Then
                                Return ActionResults.arAdd
                            End If
                        Case CInt(quameTo.EmplXtrTypeConstants.eptAccessTimeout)
                            Return ActionResults.arAdd
                    End Select
                Else
                    Select Case emelRecord.Typ
                        Case CInt(quameTo.EmplXtrTypeConstants.eptLanguage)
                            If EmplXtr.Str1.Length = 0 Then
                                Return ActionResults.arDelete
                            ElseIf StrComp(emelRecord.Str1, EmplXtr.Str1, CompareMethod.Text) <> 0 Then
                                Return ActionResults.arUpdate
                            End If


                        Case CInt(quameTo.EmplXtrTypeConstants.eptAccessTimeout)
                            If emelRecord.Var1 <> EmplXtr.Var1 Then
                                Return ActionResults.arUpdate
                            End If
                            If emelRecord.Var2 <> EmplXtr.Var2 Then
                                Return ActionResults.arUpdate
                            End If
                    End Select
                End If

            Catch ex As Exception
            Finally
                System.Runtime.InteropServices.Marshal.ReleaseComObject(emelRecord)
            End Try

            Return ActionResults.arNone
        End Function

        ''' <summary>
        ''' Returns a new EmplSec that the caller must release. When Find fails, Empl is set to 0 so
        ''' CompareRecord chooses add. Exceptions are caught here and the object is returned as it
        ''' stands.
        ''' </summary>
        Private Function FindEmplSec(ByVal Empl As Integer) As quameTo.EmplSec
            Dim emelFound As quameTo.EmplSec

            emelFound = New quameTo.EmplSec
            Try
                emelFound.Empl = Empl
                emelFound.EmplFlag = quameTo.SQLFlagConstants.WhereEqual
                If Not emelFound.Find(CType(Database, quameTo.Database), 0) Then
                    emelFound.Empl = 0
                End If
            Catch ex As Exception
            End Try

            Return emelFound
        End Function

        ''' <summary>
        ''' The Find result is ignored. CompareRecord decides from the Xtra value of the returned
        ''' object, and it releases that object.
        ''' </summary>
        Private Function FindEmplXtr(ByVal Empl As Integer, ByVal Typ As Integer) As quameTo.EmplXtr
            Dim emelFound As quameTo.EmplXtr

            emelFound = New quameTo.EmplXtr

            emelFound.Empl = Empl
            emelFound.EmplFlag = quameTo.SQLFlagConstants.WhereEqual
            emelFound.Typ = Typ
            emelFound.TypFlag = quameTo.SQLFlagConstants.WhereEqual

            emelFound.Find(moDatabase, 0)

            Return emelFound
        End Function


#Region "IDisposable Support"
        ''' <summary>
        ''' Makes repeated Dispose calls release the record objects only once.
        ''' </summary>
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' Releases the record objects whatever the disposing value; the Database object and
            ' ResourceBuffer are not released here.
            If Not Me.disposedValue Then
                ReleaseObjects()
            End If
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

End Namespace
