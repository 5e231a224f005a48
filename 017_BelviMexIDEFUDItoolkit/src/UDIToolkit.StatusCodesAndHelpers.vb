Imports BelviMex.Diagnostics
Imports System
Imports System.Globalization
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Xml

Partial Public Class UDIToolkit
    Implements IDisposable

#Region " Variable Declarations "

    'Holds a description of the last error found

#End Region

#Region " CONSTANTS "
#End Region

#Region " Public API Function and Sub defitions "

    ''' <summary>
    ''' Members are numbered 0 to 21 in declaration order, starting with scNone = 0, so
    ''' inserting a member renumbers every member after it.
    ''' </summary>
    Public Enum StatusCodes
        scNone
        scNotEnabled
        scNoDatabase
        scNoConnection
        scRecordNotFound
        scUpdateFailure
        scInsertFailure
        scMissingForeignKey
        scMissingUniqueKey
        scReferenceNotFound
        scInvalidIDEFDocument
        scInvalidIDEFType
        scUnsupportedSubType
        scInvalidElementName
        scUnsupportedTable
        scParsingError
        scMissingDateAttribute
        scMissingSubType
        scInsertRecordException
        scUpdateRecordException
        scFindRecordException
        scProcessingException
    End Enum

#End Region

#Region " Helper Routines "

    ''' <summary>
    ''' This function could be used to parse the date time object assuming it is in the belviMex
    ''' zulu format i.e. yyyy-mm-ddThh:mm:ssZ
    ''' </summary>
    ''' <remarks>
    ''' Most of these case for invalid formats should not really happen but just in case is used to log a 
    ''' warning message.
    ''' </remarks>
    Private Function GetDate(Node As System.Xml.XmlNode) As DateTime

        ' Empty text counts as an absent value: the default date is returned with no error
        ' flag and no log entry.
        If Node.InnerText.Length = 0 Then Return DefaultDate()

        ' IsDate decides whether the text is an error. The layout checks that follow only log
        ' warnings, and every path except this one falls through to the parse below.
        If Not IsDate(Node.InnerText) Then
            mblnError = True
            mstrErrorReason = "Value is expected to be a zulu formatted date 'yyyy-mm-ddThh:mm:ssZ' " + Node.OuterXml
            moEventLogger.
                LogEvent(EventLogger.EventSeverity.Warning,
                         (mstrErrorReason & " - Value is nullified to default Posix day zero."), False)
            Return DefaultDate()
        ElseIf Node.InnerText.Length < 19 Then
            ' Values shorter than 19 characters cannot hold "yyyy-mm-ddThh:mm:ss", and the
            ' Substring checks below would throw on them, so this length test has to come
            ' first. It only warns and still parses.
            mstrErrorReason =
                "Value is expected to be a zulu formatted date 'yyyy-mm-ddThh:mm:ssZ' and it too short a value " +
                Node.OuterXml
            moEventLogger.
                LogEvent(EventLogger.EventSeverity.Warning, (mstrErrorReason & " - will try to parse as-is."), False)
        ElseIf _
            Node.InnerText.Substring(4, 1) <> "-" Or Node.InnerText.Substring(7, 1) <> "-" Or
            Node.InnerText.Substring(10, 1).ToUpper <> "T" Or Node.InnerText.Substring(13, 1) <> ":" _
            Or Node.InnerText.Substring(16, 1) <> ":" Then
            ' Offsets 4, 7, 10, 13 and 16 are the separators in "yyyy-mm-ddThh:mm:ss", e.g.
            ' "2021-03-04T05:06:07Z". This branch is reached only when the text is at least 19
            ' characters long.
            mstrErrorReason = "Value is expected to be a zulu formatted date 'yyyy-mm-ddThh:mm:ssZ' " + Node.OuterXml
            moEventLogger.
                LogEvent(EventLogger.EventSeverity.Warning, (mstrErrorReason & " - will try to parse as-is."), False)
        ElseIf _
            Node.InnerText.Length < 20 Or Not (Node.InnerText.ToUpper.EndsWith("Z")) Then
            ' A 19-character value without a trailing 'Z' is still parsed, as local time.
            mstrErrorReason = "Value is expected to be a zulu formatted date 'yyyy-mm-ddThh:mm:ssZ' " + Node.OuterXml
            moEventLogger.
                LogEvent(EventLogger.EventSeverity.Warning,
                         (mstrErrorReason & " - Value missing the 'Z' specifier - assumed to be a local date!"), False)
        End If

        Try
            Dim dDate As DateTime = CDate(Node.InnerText)
            ' The parsed value is converted to UTC only when PFVersion45 returns True.
            ' Otherwise it is returned as CDate produced it.
            If PFVersion45() Then
                Return dDate.ToUniversalTime
            Else
                Return dDate
            End If

        Catch ex As Exception
            mblnError = True
            mstrErrorReason =
                "Value is expected to be a zulu formatted date 'yyyy-mm-ddThh:mm:ssZ' " + Node.OuterXml + "'"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Warning,
                                   (mstrErrorReason & " - Value is nullified to default Posix day zero!" +
                                    vbCrLf & ex.Message), False)
            Return DefaultDate()
        End Try

    End Function

    ''' <summary>
    ''' This function could used to parse the integer value assuming that it is
    ''' invariant, i.e. the value could be negative.
    ''' The function nullifies the integer value if it fails the conversion by 
    ''' logging an error.
    ''' </summary>
    Private Function GetNumericLong(Node As XmlNode) As Integer

        ' Empty text returns 0 with no error flag and no log entry.
        If Node.InnerText.Length = 0 Then
            Return 0
        ElseIf Not TestNumeric(Node.InnerText) Then
            mblnError = True
            mstrErrorReason = "Value is expected to be an integer value " + Node.OuterXml
            moEventLogger _
                .LogEvent(EventLogger.EventSeverity.Warning, (mstrErrorReason & " - Value nullified to zero!"), False)
            Return 0
        End If

        ' TestNumeric already rejects commas, so only a '.' can trigger this warning.
        If Node.InnerText.Contains(".") Or Node.InnerText.Contains(",") Then
            mstrErrorReason = "Value is expected to be an integer value " + Node.OuterXml
            moEventLogger.
                LogEvent(EventLogger.EventSeverity.Warning,
                         (mstrErrorReason & " - will try to parse as-is."), False)
        End If

        Try
            ' Text that passes TestNumeric can still fail here. "1E3" and "1.5" are not Int32
            ' text, and values outside the Int32 range overflow. All of these go to the Catch
            ' and return 0.
            Return Convert.ToInt32(Node.InnerText, CultureInfo.InvariantCulture)

        Catch ex As Exception
            mblnError = True
            mstrErrorReason = "Value is expected to be an integer value " + Node.OuterXml
            moEventLogger.
                LogEvent(EventLogger.EventSeverity.Warning,
                         (mstrErrorReason & " - Value nullified to zero! " & vbCrLf & ex.Message), False)
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' This function could used to parse the double value assuming that it is
    ''' invariant, a numeric double, i.e. the value could be negative or contain exponents.
    ''' The function nullifies the return double value if it fails the conversion by 
    ''' logging an error.
    ''' </summary>
    Private Function GetNumericDouble(Node As XmlNode) As Double
        ' Empty text returns 0 with no error flag and no log entry.
        If Node.InnerText.Length = 0 Then
            Return 0
        ElseIf Node.InnerText.Contains(",") Then
            mstrErrorReason =
                "Value is expected to be a numeric invariant double but it contains commas " + Node.OuterXml
            moEventLogger.
                LogEvent(EventLogger.EventSeverity.Warning,
                         (mstrErrorReason & " - will try to parse as-is."), False)
        End If

        Try
            ' With the invariant culture, '.' is the only decimal separator, and exponents are
            ' accepted, e.g. "1E5" gives 100000.
            Return Convert.ToDouble(Node.InnerText, CultureInfo.InvariantCulture)

        Catch ex As Exception
            mblnError = True
            mstrErrorReason = "Value is expected to be a numeric double " + Node.OuterXml
            moEventLogger.LogEvent(EventLogger.EventSeverity.Warning,
                                   (mstrErrorReason & " - Value nullified to zero!" & vbCrLf & ex.Message), False)
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Accepts only digits, '.', '-' and uppercase 'E', with each of '.', '-' and 'E' allowed
    ''' at most once. For example, "-1.5E3" passes, while lowercase 'e', '+' and spaces fail. An
    ''' empty string returns True, so callers test for empty text first.
    ''' </summary>
    Private Function TestNumeric(value As String) As Boolean

        Dim intPos As Integer
        Dim intDecPts As Integer
        Dim intExpPts As Integer
        Dim intMinusPts As Integer
        Dim strChar As String

        For intPos = 0 To value.Length - 1
            strChar = value.Substring(intPos, 1)
            Select Case strChar
                Case "."
                    intDecPts += 1
                    If intDecPts > 1 Then Return False
                Case "-"
                    intMinusPts += 1
                    If intMinusPts > 1 Then Return False
                Case "E"
                    intExpPts += 1
                    If intExpPts > 1 Then Return False
                Case "0"
                Case "1"
                Case "2"
                Case "3"
                Case "4"
                Case "5"
                Case "6"
                Case "7"
                Case "8"
                Case "9"
                Case "0"
                Case Else : Return False
            End Select
        Next

        Return True

    End Function

    Friend Enum FindResults
        MissingRequiredKey
        RecordNotFound
        Success
        FindException
    End Enum

    ''' <summary>
    ''' Custom SetBit function emulating VB6 version.
    ''' Sets a bit on or off based on the boolean value provided.
    ''' </summary>
    Private Function SetBit(AFlag As Integer, BitPosition As Integer, TurnBitOn As Boolean) As Integer

        If TurnBitOn = True Then
            ' BitPosition is used as a mask, not a bit index. SetBit(4, 2, True) = 6, and
            ' SetBit(6, 2, False) = 4.
            Return AFlag Or BitPosition
        Else
            Return (Not (BitPosition)) And AFlag
        End If

    End Function

    ''' <summary>
    ''' Compares the value provided to the two known default dates in IDEF
    ''' and reports if any of these were used.
    ''' </summary>
    Private Function IsDefaultDate(value As DateTime) As Boolean

        Dim dD1960 As New DateTime(1960, 12, 31, 23, 59, 59)
        Dim dD1969 As New DateTime(1969, 12, 31, 23, 59, 59)

        If value = dD1960 Then Return True
        If value = dD1969 Then Return True
        If value.Year <= 1970 Then Return True

        Return False

    End Function

    Private Function DefaultDate() As DateTime

        ' Fallback for empty or unparsable dates: 1970-01-01 00:00, the Posix day zero named
        ' in the warnings.
        Return DateSerial(1970, 1, 1)

    End Function


    Protected Overridable Overloads Sub Dispose(disposing As Boolean)
        ' disposedValue makes repeated Dispose calls do nothing.
        If Not disposedValue Then
            If disposing Then
                If moSyncLock IsNot Nothing Then
                    Try
                        ' Entering and leaving the lock waits for any thread that holds
                        ' moSyncLock before the reference is dropped.
                        SyncLock moSyncLock
                        End SyncLock
                        moSyncLock = Nothing
                    Catch ex1 As Exception
                    End Try
                End If

                ' DisposeDatabaseObjects(False) runs only when disposing.
                ' DisposeDatabaseObjects(True) runs on every first call, including when
                ' disposing is False.
                DisposeDatabaseObjects(False)
            End If

            DisposeDatabaseObjects(True)
        End If
        Me.disposedValue = True
    End Sub

    ''' <summary>
    '''   Dispose of unmanaged and managed resources. This should not be
    '''   modified. To add unmanaged resource release code, update
    '''   <see cref="Dispose(Boolean)" />
    '''   .
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
