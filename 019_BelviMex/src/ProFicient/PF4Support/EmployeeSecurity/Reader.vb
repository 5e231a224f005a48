Option Strict On
Option Explicit On

Imports BelviMex.Interop.quameTo

Namespace ProFicient.PF4Support.EmployeeSecurity
''' <summary>
''' Reads one employee's security data from the EmplSec, EmplInf, SecuInf and EmplXtr records into
''' SecurityInformation. StatusCode and StatusDescription describe the last Read.
''' SecurityInformation is replaced only by a fully successful read and otherwise keeps the previous
''' result.
''' </summary>
Public Class Reader

    ' Public Enumerations --------------------------------------------------------------------------------------------------------------
    Public Enum StatusCodes
        scNone
        scNoDatabase
        scNoConnection
        scLostConnection
        scUnexpectedError
    End Enum

    ' Private Attributes ---------------------------------------------------------------------------------------------------------------
    Private menumStatatusCode As StatusCodes = StatusCodes.scNone
    Private mstrStatusDetails As String = ""
    Private moDatabase As Database
    Private moIDEF As New BelviMex.IDEF.Toolkit.EmployeeSecurity.SecurityInformation
    Private moResourceBuffer As ResourceBuffer

    ' Public Properties ----------------------------------------------------------------------------------------------------------------
    ReadOnly Property SecurityInformation() As BelviMex.IDEF.Toolkit.EmployeeSecurity.SecurityInformation
        Get
            Return moIDEF
        End Get
    End Property

    Public Property ResourceBuffer() As ResourceBuffer
        Get
            ' Created on first use; the same buffers are reused across reads.
            If moResourceBuffer Is Nothing Then
                moResourceBuffer = New ResourceBuffer
            End If
            Return moResourceBuffer
        End Get
        Set(ByVal oBuffer As ResourceBuffer)
            moResourceBuffer = oBuffer
        End Set
    End Property

    ReadOnly Property StatusCode() As StatusCodes
        Get
            Return menumStatatusCode
        End Get
    End Property

    ReadOnly Property StatusDescription() As String
        Get

            ' Convert the Status Code to text and return the result
            Select Case menumStatatusCode

                Case StatusCodes.scNone
                    Return "No Error Encountered" & mstrStatusDetails

                Case StatusCodes.scNoDatabase
                    Return "Invalid Database Object" & mstrStatusDetails

                Case StatusCodes.scNoConnection
                    Return "No Database Connection" & mstrStatusDetails

                Case StatusCodes.scLostConnection
                    Return "Lost Database Connection" & mstrStatusDetails

                Case Else
                    ' scUnexpectedError has no case of its own, so it reads "Unknown Error (4)"
                    ' followed by the details text.
                    Return "Unknown Error (" & CType(menumStatatusCode, Integer) & ")" & mstrStatusDetails

            End Select

        End Get
    End Property

    ' Public Methods -------------------------------------------------------------------------------------------------------------------
    Public Function Read(ByVal Empl As Integer) As Boolean

        ' Local Declarations
        Dim oEmplSec As BelviMex.Interop.quameTo.EmplSec

        ' Initialize
        menumStatatusCode = StatusCodes.scNone
        ' Cleared on every call so a status never outlives the Read that set it.
        mstrStatusDetails = ""

        ' Validate the database object
        If Not ValidateDatabase() Then
            Return False
        End If

        ' Lookup the Security Information specified by Empl
        oEmplSec = New BelviMex.Interop.quameTo.EmplSec
        Try
            oEmplSec.Empl = Empl
            oEmplSec.EmplFlag = SQLFlagConstants.WhereEqual
            If Not oEmplSec.Find(moDatabase) Then
                menumStatatusCode = StatusCodes.scUnexpectedError
                mstrStatusDetails = ": EmplSec.Empl = " & Empl & " not found."
                Return False
            End If
            ' Casting to Object selects the private overload rather than calling this one again.
            Return Read(CType(oEmplSec, Object))

        Catch ex As System.Exception
            ' Invalid Empl parameter
            menumStatatusCode = StatusCodes.scUnexpectedError
            mstrStatusDetails = ": Invalid Employee ID (Empl)"
            Return False

        Finally
            ' In Finally, so the COM object is released on every path, after the private Read has
            ' copied what it needs.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(CType(oEmplSec, Object))

        End Try

    End Function

    ''' <summary>
    ''' Both the EmplInf and SecuInf lookups must succeed; either failure sets scUnexpectedError
    ''' with the missing key in the details.
    ''' </summary>
    Private Function Read(ByVal EmplSec As Object) As Boolean

        ' Local Declarations
        Dim oEmplSec As EmplSec
        Dim oSecurity As BelviMex.IDEF.Toolkit.EmployeeSecurity.SecurityInformation

        ' Verify the EmplSec object type
        If Not TypeOf EmplSec Is EmplSec Then
            ' Invalid Empl_Sec parameter
            menumStatatusCode = StatusCodes.scUnexpectedError
            mstrStatusDetails = ": Empl_Sec type mismatch."
            Return False
        End If

        ' Cast the EmplSec object to its native Interop type
        oEmplSec = CType(EmplSec, EmplSec)

        ' Initialize
        oSecurity = New BelviMex.IDEF.Toolkit.EmployeeSecurity.SecurityInformation
        If moResourceBuffer Is Nothing Then moResourceBuffer = New ResourceBuffer

        ' Lookup the EmplInf information and populate the security information object
        If DatabaseSupport.FindEmplInfBuffer(moDatabase, oEmplSec.Empl, moResourceBuffer.EmplInf) Then
            oSecurity.Epid = moResourceBuffer.EmplInf.Epid
        Else
            menumStatatusCode = StatusCodes.scUnexpectedError
            mstrStatusDetails = ": EmplSec.Empl = " & oEmplSec.Empl & " not found."
            Return False
        End If

        ' Populate the remaining security information
        oSecurity.Code = oEmplSec.Code
        oSecurity.Pwd = oEmplSec.Pwd
        oSecurity.ChangeTimeUTC = oEmplSec.Chtm
        oSecurity.AccessTimeUTC = oEmplSec.Actm

        ' Lookup the SecuInf information and populate the security information object
        If DatabaseSupport.FindSecuInfBuffer(moDatabase, oEmplSec.Secu, moResourceBuffer.SecuInf) Then
            oSecurity.Role = moResourceBuffer.SecuInf.Name
        Else
            menumStatatusCode = StatusCodes.scUnexpectedError
            mstrStatusDetails = ": EmplSec.Secu = " & oEmplSec.Secu & " not found."
            Return False
        End If

        ' Populate the remaining security information
        oSecurity.RetryCount = oEmplSec.Rtry
        oSecurity.RetryTimeUTC = oEmplSec.Rttm
        oSecurity.LockTimeUTC = oEmplSec.Locked
        oSecurity.Language = ResolveLanguage(oEmplSec.Empl)
        oSecurity.TempAccess = ResolveTempAccess(oEmplSec.Empl)
        oSecurity.User = DatabaseSupport.ResolveEpid(moDatabase, oEmplSec.User, moResourceBuffer.EmplInf)
        oSecurity.Crtm = oEmplSec.Crtm
        oSecurity.Edtm = oEmplSec.Edtm

        ' Save the security information and indicate success
        moIDEF = oSecurity
        Return True

    End Function

    ' Properties Requiring Workarounds -------------------------------------------------------------------------------------------------
    Public Property Database() As Object
        Get
            Return moDatabase
        End Get
        Set(ByVal oDatabase As Object)
            ' Accepts Nothing; any other object that is not a Database throws
            ' InvalidCastException.
            moDatabase = CType(oDatabase, Database)
        End Set
    End Property

    ' Private Methods ------------------------------------------------------------------------------------------------------------------
    Private Function ValidateDatabase() As Boolean

        ' Validate the database object
        If moDatabase Is Nothing Then
            ' Make sure we have a valid Iiadatabase object
            menumStatatusCode = StatusCodes.scNoDatabase
            Return False

        ElseIf Not (moDatabase.IsConnected) Then
            ' Database exists and is not connected
            menumStatatusCode = StatusCodes.scNoConnection
            Return False

        ElseIf Not (moDatabase.CheckConnection) Then
            ' Database exists and is connected, but the connection is lost
            menumStatatusCode = StatusCodes.scLostConnection
            ' CheckConnection is only reached when IsConnected is True. No reconnect is attempted
            ' here, unlike Signatures.Save.
            Return False

        End If

        ' The database object is valid
        Return True

    End Function

    ''' <summary>
    ''' Returns "" when the employee has no Typ 1 row.
    ''' </summary>
    Private Function ResolveLanguage(ByVal Empl As Integer) As String

        ' Local Declarations
        Dim oXtr As EmplXtr
        Dim strLanguage As String = ""

        ' Declare oXtr
        oXtr = New EmplXtr

        ' First, determine if they have a selection for the "language" Typ value
        oXtr.Empl = Empl
        oXtr.EmplFlag = SQLFlagConstants.WhereEqual
        oXtr.Typ = 1
        oXtr.TypFlag = SQLFlagConstants.WhereEqual
        If oXtr.Find(moDatabase) = True Then
            strLanguage = oXtr.Str1
        End If

        ' Release the XTR COM object and return the result
        System.Runtime.InteropServices.Marshal.ReleaseComObject(CType(oXtr, Object))
        Return strLanguage

    End Function

    ''' <summary>
    ''' Var2 counts seconds from 1970-01-01 00:00 when Var1 = 1, e.g. 86400 gives 1970-01-02 00:00.
    ''' With no row, or any other Var1, the result is 1970-01-01 itself. The result has
    ''' DateTimeKind.Unspecified.
    ''' </summary>
    Private Function ResolveTempAccess(ByVal Empl As Integer) As DateTime

        ' Local Declarations
        Dim oXtr As EmplXtr
        Dim TempAccess As New DateTime(1970, 1, 1, 0, 0, 0, 0)

        ' Declare oXtr
        oXtr = New EmplXtr

        ' First, determine if they have a selection for the "temporary access" Typ value
        oXtr.Empl = Empl
        oXtr.EmplFlag = SQLFlagConstants.WhereEqual
        oXtr.Typ = 2
        oXtr.TypFlag = SQLFlagConstants.WhereEqual
        If oXtr.Find(moDatabase) = True Then
            If oXtr.Var1 = 1 Then
                TempAccess = DateAdd(DateInterval.Second, oXtr.Var2, New DateTime(1970, 1, 1, 0, 0, 0, 0))
            End If
        End If

        ' Release the XTR COM object and return the result
        System.Runtime.InteropServices.Marshal.ReleaseComObject(CType(oXtr, Object))
        Return TempAccess

    End Function

End Class
End Namespace
