' Converts values between forms that differ by culture, time zone or encoding: dates to and from
' epoch seconds and "Z"-suffixed text, numbers to text with "." as decimal point, booleans to
' "1"/"0", and strings to and from SecureString, UTF-16, ASCII and hex. The classes with shared
' methods do not call one another. DataConverter chains its own methods:
' GetInvariantValueFromString reads back what GetInvariantNumericString writes, handing numbers to
' FixCurrency and FixDecimals before Val parses them. No state is kept between calls, and each
' method that uses the current culture or clock reads it afresh.
Option Explicit On 
Option Strict On 
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Security

Namespace Globalization.Conversion
''' <summary>
''' Date helpers measured from the Unix epoch, built with Kind Unspecified. The POSIX pair ignores
''' time zones, while the POSIXUTC pair treats the seconds as UTC and the DateTime as local.
''' </summary>
Public Class Dates
    ''' <summary>
    ''' Parses value with VB's CType string-to-date rules under the current culture and rebuilds it
    ''' from its parts, which drops milliseconds and gives Kind Unspecified; no time-zone offset is
    ''' applied. Any exception, such as text that is not a date, returns the Unix epoch instead of
    ''' propagating.
    ''' </summary>
    Public Shared Function UTC(ByVal value As String) As System.DateTime
        Try
            Dim dtmLocal As DateTime = CType(value, DateTime)
            Dim dtmUTCTime As DateTime = New DateTime(dtmLocal.Year, _
                                                      dtmLocal.Month, _
                                                      dtmLocal.Day, _
                                                      dtmLocal.Hour, _
                                                      dtmLocal.Minute, _
                                                      dtmLocal.Second)
            Return dtmUTCTime

        Catch ex As Exception
            Return DateSerial(1970, 1, 1)
        End Try
    End Function

    Public Shared Function UTC(ByVal value As System.DateTime) As String
        ' Rebuilding from parts drops milliseconds, so a local 14:05:09.750 in a UTC+2 zone ends
        ' as "T12:05:09Z" and is not rounded up.
        Dim dtmStartTime As DateTime = New DateTime(value.Year, _
                                                    value.Month, _
                                                    value.Day, _
                                                    value.Hour, _
                                                    value.Minute, _
                                                    value.Second, _
                                                    value.Kind)

        Dim dtmLocalTime As DateTime = dtmStartTime
        ' The rebuilt value keeps the Kind, so ToUniversalTime applies the local offset to a local
        ' or Unspecified value and leaves a value that is already UTC unchanged.
        Dim dtmUTCTime As DateTime = dtmLocalTime.ToUniversalTime()

        ' Each part is zero-padded by hand, giving fixed-width 20-character "yyyy-MM-ddTHH:mm:ssZ"
        ' text.
        Return (dtmUTCTime.Year.ToString("0000") & "-" & _
        dtmUTCTime.Month.ToString("00") & "-" & _
        dtmUTCTime.Day.ToString("00") & "T" & _
        dtmUTCTime.Hour.ToString("00") & ":" & _
        dtmUTCTime.Minute.ToString("00") & ":" & _
        dtmUTCTime.Second.ToString("00") & "Z")
    End Function

    ''' <summary>
    ''' Adds value seconds to the epoch with no time-zone handling: 86400 gives midnight one day
    ''' later, and negative values go before the epoch. The Integer argument limits the range to
    ''' about 68 years either side.
    ''' </summary>
    Public Shared Function POSIX(ByVal value As Integer) As DateTime
        Dim dtmTimeStamp As DateTime = New DateTime(1970, 1, 1)
        Return dtmTimeStamp.AddSeconds(CType(value, Double))
    End Function

    ''' <summary>
    ''' Subtract ignores Kind, so a local and a UTC value with the same clock reading give the same
    ''' number. CType rounds fractional seconds half to even and throws OverflowException beyond the
    ''' Integer range.
    ''' </summary>
    Public Shared Function POSIX(ByVal value As DateTime) As Integer
        Dim dtmTimeStamp As DateTime = New DateTime(1970, 1, 1)
        Dim tspDifference As TimeSpan = value.Subtract(dtmTimeStamp)
        Return CType(tspDifference.TotalSeconds, Integer)
    End Function

    ''' <summary>
    ''' The epoch is Unspecified, which ToLocalTime treats as UTC, so the seconds are read as UTC
    ''' and returned as local time with Kind Local; in a UTC+2 zone, 0 gives 02:00 on the epoch day.
    ''' </summary>
    Public Shared Function POSIXUTC(ByVal value As Integer) As DateTime
        Dim dtmTimeStamp As DateTime = New DateTime(1970, 1, 1)
        Return dtmTimeStamp.AddSeconds(CType(value, Double)).ToLocalTime()
    End Function

    ''' <summary>
    ''' ToUniversalTime treats an Unspecified value as local and leaves a Utc value unchanged, so
    ''' this reverses the Integer overload for local times.
    ''' </summary>
    Public Shared Function POSIXUTC(ByVal value As DateTime) As Integer
        Dim dtmTimeStamp As DateTime = New DateTime(1970, 1, 1)
        Dim tspDifference As TimeSpan = value.ToUniversalTime().Subtract(dtmTimeStamp)
        Return CType(tspDifference.TotalSeconds, Integer)
    End Function

    ''' <summary>
    ''' The chosen decimal character is parked as "{1}" so that removing every ",", "." and space as
    ''' a group mark cannot remove it. It is then restored as "." for Val, which reads only "." and
    ''' stops at the first other character. With "," as DecimalCharacter, "1.234,56" becomes
    ''' "1234.56" and returns 1234.56; text Val cannot read returns 0.
    ''' </summary>
    Public Shared Function GetNormalizedDouble(ByVal value As String, Optional ByVal DecimalCharacter As String = "") As Double
        Dim strNumber As String = value
        If DecimalCharacter = "" Then
            DecimalCharacter = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        End If
        strNumber = strNumber.Replace(DecimalCharacter, "{1}")
        strNumber = strNumber.Replace(",", "")
        strNumber = strNumber.Replace(".", "")
        strNumber = strNumber.Replace(" ", "")
        strNumber = strNumber.Replace("{1}", ".")
        Return Val(strNumber)
    End Function

    ''' <summary>
    ''' Writes value with the current culture, then applies the same steps as GetNormalizedDouble,
    ''' so the decimal point is "." in any culture: 1234.5 written as "1234,5" comes back as
    ''' "1234.5". Exponent forms such as "1E-05" pass through unchanged.
    ''' </summary>
    Public Shared Function GetNormalizedString(ByVal value As Double) As String
        Dim strNumber As String = value.ToString
        strNumber = strNumber.Replace(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, "{1}")
        strNumber = strNumber.Replace(",", "")
        strNumber = strNumber.Replace(".", "")
        strNumber = strNumber.Replace(" ", "")
        strNumber = strNumber.Replace("{1}", ".")
        Return strNumber
    End Function
End Class
''' <summary>
''' Booleans as "1"/"0" text; Bool(String) accepts more spellings than Bool(Boolean) writes, so the
''' pair round-trips.
''' </summary>
Public Class Booleans
    Public Shared Function Bool(ByVal value As String) As Boolean
        ' Compares the upper-cased text without trimming, so "yes" and "True" give True while "
        ' 1", "Y" or "ON" give False; Nothing throws NullReferenceException at ToUpper.
        Select Case value.ToUpper
            Case "1", "TRUE", "YES", True.ToString.ToUpper
                Return True
        End Select
        Return False
    End Function

    Public Shared Function Bool(ByVal value As Boolean) As String
        If value Then
            Return "1"
        Else
            Return "0"
        End If
    End Function
End Class
Public Class Lauguage
    ''' <summary>
    ''' Math.Floor rounds toward negative infinity before CLng, so 2.9 gives 2 and -2.1 gives -3;
    ''' values beyond the Long range make CLng throw OverflowException.
    ''' </summary>
    Public Shared Function LNG(ByVal value As Double) As Long
        Return CLng(Math.Floor(value))
    End Function
End Class
''' <summary>
''' Conversions between String, SecureString and byte-level forms; hex output is uppercase with two
''' digits per byte and no separators.
''' </summary>
Public Class Strings
    Public Const The_Same As Integer = 0

    Public Shared Function ConvertFromSecureString(ByVal Input As SecureString) As String
        If Input Is Nothing Then
            Return Nothing
        End If
        ' SecureStringToBSTR copies the secret into unmanaged memory. The Finally block zero-fills
        ' and frees that copy even when PtrToStringBSTR throws, and the IntPtr.Zero check skips
        ' the free when no buffer exists.
        Dim bstrString As IntPtr = Marshal.SecureStringToBSTR(Input)
        Try
            Return Marshal.PtrToStringBSTR(bstrString)
        Finally
            If bstrString <> IntPtr.Zero Then
                Marshal.ZeroFreeBSTR(bstrString)
            End If

        End Try
    End Function

    ''' <summary>
    ''' Characters are appended one by one, and read-only makes later AppendChar or Clear throw
    ''' InvalidOperationException. An empty Input gives an empty SecureString, and Nothing throws
    ''' NullReferenceException at Input.Length.
    ''' </summary>
    Public Shared Function ConvertToSecureString(ByVal Input As String, ByVal MakeReadOnly As Boolean) As SecureString
        Dim ssSecureString As New SecureString
        For intCharacter As Integer = 0 To Input.Length - 1
            Dim chrCharacter As Char = Input.Chars(intCharacter)
            ssSecureString.AppendChar(chrCharacter)
        Next intCharacter
        If MakeReadOnly Then
            ssSecureString.MakeReadOnly()
        End If
        Return ssSecureString
    End Function

    Public Shared Function ConvertToSecureString(ByVal Input As String) As SecureString
        ' Defaults to read-only.
        Return ConvertToSecureString(Input, True)
    End Function

    Public Shared Function ConvertASCIIToUnicode(ByVal ASCIIString As String) As String
        Return ConvertASCIIToUnicode(ASCIIString, False)
    End Function

    Public Shared Function ConvertUnicodeToASCII(ByVal UnicodeString As String) As String
        Return ConvertUnicodeToASCII(UnicodeString, False)
    End Function

    ''' <summary>
    ''' Encoding.ASCII turns each character above 127 into "?", so the result is the input with such
    ''' characters replaced, e.g. "café" becomes "caf?". The UTF-16 step leaves the text as it is,
    ''' since .NET strings are already UTF-16. The optional null character is added before
    ''' conversion and ends the result.
    ''' </summary>
    Public Shared Function ConvertASCIIToUnicode(ByVal ASCIIString As String, _
                                                 ByVal AppendNullCharacter As Boolean) As String
        Dim UnicodeBytes() As Byte
        If AppendNullCharacter Then
            UnicodeBytes = Encoding.ASCII.GetBytes(ASCIIString & vbNullChar)
        Else
            UnicodeBytes = Encoding.ASCII.GetBytes(ASCIIString)
        End If
        UnicodeBytes = Encoding.Convert(Encoding.ASCII, Encoding.Unicode, UnicodeBytes)
        Dim strUnicode As String = ""
        strUnicode = Encoding.Unicode.GetString(UnicodeBytes)
        Return strUnicode
    End Function

    ''' <summary>
    ''' Gives the same outcome in the other order: characters above 127 become "?" in the
    ''' conversion, and the optional null character is appended after decoding.
    ''' </summary>
    Public Shared Function ConvertUnicodeToASCII(ByVal UnicodeString As String, _
                                                 ByVal AppendNullCharacter As Boolean) As String
        Dim ASCIIBytes() As Byte = Encoding.Unicode.GetBytes(UnicodeString)
        ASCIIBytes = Encoding.Convert(Encoding.Unicode, Encoding.ASCII, ASCIIBytes)
        Dim strASCII As String = ""
        If AppendNullCharacter Then
            strASCII = Encoding.ASCII.GetString(ASCIIBytes) & vbNullChar
        Else
            strASCII = Encoding.ASCII.GetString(ASCIIBytes)
        End If
        Return strASCII
    End Function

    ''' <summary>
    ''' Bytes are decoded with Encoding and re-encoded by ConvertStringToHex, so bytes the encoding
    ''' cannot decode are not kept: with Encoding.ASCII, byte C3 becomes "?" and comes out as "3F".
    ''' </summary>
    Public Shared Function ConvertBytesToHex(ByVal Input() As Byte, _
                                             ByVal Encoding As Encoding) As String
        Dim strString As String = Encoding.GetString(Input)
        Return ConvertStringToHex(strString, Encoding)
    End Function

    ''' <summary>
    ''' Hex gives uppercase digits without leading zeros, so one-digit values are padded: {10, 255}
    ''' gives "0AFF", and an empty array gives "". ConvertHexStringToBytes reverses it.
    ''' </summary>
    Public Shared Function ConvertBytesToHex(ByVal Input() As Byte) As String
        Dim strHex As String = ""
        For Each bytByte As Byte In Input
            Dim intByteValue As Integer = CInt(bytByte)
            Dim strHexValue As String = Hex(intByteValue)
            If strHexValue.Length = 1 Then
                strHex &= "0" & strHexValue
            ElseIf strHexValue.Length = 2 Then
                strHex &= strHexValue
            Else
                Throw New ArgumentException("Could not convert [Input] to hexedecimal representation", _
                                            "Input")
            End If
        Next
        Return strHex
    End Function

    Public Shared Function ConvertStringToHex(ByVal PlainText As String) As String
        ' Encoding.Unicode is UTF-16 little-endian with two bytes per character, so "A" gives
        ' "4100".
        Return ConvertStringToHex(PlainText, Encoding.Unicode)
    End Function

    ''' <summary>
    ''' Writes two uppercase hex digits for each byte of PlainText in the given encoding, padded as
    ''' in ConvertBytesToHex.
    ''' </summary>
    Public Shared Function ConvertStringToHex(ByVal PlainText As String, _
                                              ByVal Encoding As Encoding) As String
        Dim strHex As String = ""
        Dim bytsByteArray() As Byte = Encoding.GetBytes(PlainText)
        For Each bytByte As Byte In bytsByteArray
            Dim intByteValue As Integer = CInt(bytByte)
            Dim strHexValue As String = Hex(intByteValue)
            If strHexValue.Length = 1 Then
                strHex &= "0" & strHexValue
            ElseIf strHexValue.Length = 2 Then
                strHex &= strHexValue
            Else
                Throw New ArgumentException("Could not convert [Input] to hexedecimal representation", _
                                            "Input")
            End If
        Next
        Return strHex
    End Function

    Public Shared Function ConvertHexToString(ByVal HexString As String) As String
        ' Reads the bytes as ASCII, so for a round trip pair it with ConvertStringToHex(text,
        ' Encoding.ASCII). The one-argument ConvertStringToHex writes UTF-16, and "4100" read here
        ' gives "A" followed by a null character.
        Return ConvertHexStringToString(HexString, Encoding.ASCII)
    End Function

    Public Shared Function ConvertHexStringToString(ByVal HexString As String, _
                                                    ByVal Encoding As Encoding) As String
        ' The array size is half the text length. An empty string makes a zero-length array and
        ' returns "", while an odd length such as "ABC" makes the final Substring(2, 2) throw
        ' ArgumentOutOfRangeException.
        Dim bytsByteArray(0 To (HexString.Length \ 2) - 1) As Byte
        Dim intIndex As Integer = 0
        For i As Integer = 0 To HexString.Length - 1 Step 2
            Dim strHex As String = HexString.Substring(i, 2)
            ' AllowHexSpecifier accepts upper- or lower-case digits but no "0x" prefix or spaces;
            ' any other pair throws FormatException.
            Dim bytByteValue As Byte = Byte.Parse(strHex, System.Globalization.NumberStyles.AllowHexSpecifier, Nothing)
            bytsByteArray(intIndex) = bytByteValue
            intIndex += 1
        Next
        Dim strString As String = Encoding.GetString(bytsByteArray)
        Return strString
    End Function

    Public Shared Function ConvertHexStringToBytes(ByVal HexString As String) As Byte()
        ' Parses like ConvertHexStringToString but skips decoding, so "0aff" gives {10, 255}; the
        ' same length and digit rules apply.
        Dim bytsByteArray(0 To (HexString.Length \ 2) - 1) As Byte
        Dim intIndex As Integer = 0
        For i As Integer = 0 To HexString.Length - 1 Step 2
            Dim strHex As String = HexString.Substring(i, 2)
            Dim bytByteValue As Byte = Byte.Parse(strHex, System.Globalization.NumberStyles.AllowHexSpecifier, Nothing)
            bytsByteArray(intIndex) = bytByteValue
            intIndex += 1
        Next
        Return bytsByteArray
    End Function

End Class
''' <summary>
''' Writes values as culture-specific or invariant text and reads invariant text back. Also converts
''' dates to and from seconds since the Unix epoch as a Double, with milliseconds in the fraction.
''' </summary>
Public Class DataConverter
    ''' <summary>
    ''' Name of the current thread's culture; the formatting methods rebuild a CultureInfo from it
    ''' on each call.
    ''' </summary>
    Public ReadOnly Property GetCurrentCultureName() As String
        Get
            Return System.Globalization.CultureInfo.CurrentCulture.Name
        End Get
    End Property

    ''' <summary>
    ''' Name of the UI culture the operating system was installed with, which can differ from the
    ''' current culture.
    ''' </summary>
    Public ReadOnly Property GetOSCultureName() As String
        Get
            Return System.Globalization.CultureInfo.InstalledUICulture.Name
        End Get
    End Property

    ''' <summary>
    ''' Adds DateDiff's whole seconds from the epoch to the milliseconds as a fraction, so 1.25
    ''' seconds after the epoch gives 1.25. Kind is ignored, so no time-zone conversion happens.
    ''' </summary>
    Public Function GetDateValue(ByVal DateValue As Date) As Double
        Dim value As Double = DateDiff(DateInterval.Second, DateSerial(1970, 1, 1), DateValue) + (DateValue.Millisecond / 1000)
        Return value
    End Function

    Public Function GetDateFromValue(ByVal DateValue As Double) As Date
        ' Inverse of GetDateValue, again with no time-zone change.
        Dim value As Date = DateAdd(DateInterval.Second, DateValue, DateSerial(1970, 1, 1))
        Return value
    End Function

    Public Function GetUTCNowValue() As Double
        ' The current UTC time in the same epoch-seconds form.
        Return GetDateValue(DateTime.UtcNow)
    End Function

    ''' <summary>
    ''' DateValue goes through GetDateValue unchanged, so its clock reading is taken as UTC whatever
    ''' its Kind.
    ''' </summary>
    Public Function GetLocalDateFromUTCDate(ByVal DateValue As Date) As Date
        Dim UTCValue As Double = GetDateValue(DateValue)
        Return GetLocalDateFromUTCValue(UTCValue)
    End Function

    Public Function GetLocalDateFromUTCValue(ByVal DateValue As Double) As Date
        Dim Milliseconds As Integer = CInt(((DateValue - Int(DateValue)) * 1000))
        ' The offset is local now minus UTC now in seconds, e.g. 7200 in a UTC+2 zone, taken at
        ' the moment of the call rather than at DateValue, so a date across a daylight-saving
        ' change gets the current offset. With that offset, 3600 (01:00 UTC on the epoch day)
        ' gives 03:00.
        Dim LocalDifference As Long = DateDiff(DateInterval.Second, DateTime.UtcNow, Now)
        Dim result As Date = DateAdd(DateInterval.Second, (DateValue + LocalDifference), DateSerial(1970, 1, 1))
        Return result
    End Function

    Public Function GetUTCDateFromLocalDate(ByVal DateValue As Date) As Date
        Dim LocalValue As Double = GetDateValue(DateValue)
        Return GetUTCDateFromLocalValue(LocalValue)
    End Function

    Public Function GetUTCDateFromLocalValue(ByVal DateValue As Double) As Date
        Dim Milliseconds As Integer = CInt(((DateValue - Int(DateValue)) * 1000))
        ' Subtracts the same current offset: a local value of 10800 in a UTC+2 zone gives 01:00 on
        ' the epoch day.
        Dim LocalDifference As Long = DateDiff(DateInterval.Second, DateTime.UtcNow, Now)
        Dim result As Date = DateAdd(DateInterval.Second, (DateValue - LocalDifference), DateSerial(1970, 1, 1))
        Return result
    End Function

    ''' <summary>
    ''' The type code of NumberValue picks the format, and Nothing throws NullReferenceException at
    ''' GetType. "r" writes Single and Double so they parse back to the same value, with the
    ''' culture's separator. "c" writes Decimal as currency rounded to the culture's currency
    ''' digits, so 1234.567 in en-US gives "$1,234.57". "D" writes integers as plain digits, and "g"
    ''' writes dates as short date and time without seconds.
    ''' </summary>
    Public Function GetCulturedNumericString(ByVal NumberValue As Object) As String
        Dim strResult As String
        Dim CultureInfo As New System.Globalization.CultureInfo(Me.GetCurrentCultureName)
        Dim NumberType As Type = NumberValue.GetType

        Select Case System.Type.GetTypeCode(NumberType)
            Case TypeCode.Single
                strResult = CType(NumberValue, Single).ToString("r", CultureInfo)
            Case TypeCode.Double
                strResult = CType(NumberValue, Double).ToString("r", CultureInfo)
            Case TypeCode.Decimal
                strResult = CType(NumberValue, Decimal).ToString("c", CultureInfo)
            Case TypeCode.Boolean
                If CType(NumberValue, Boolean) = True Then
                    strResult = "1"
                Else
                    strResult = "0"
                End If
            Case TypeCode.Int16
                strResult = CType(NumberValue, Int16).ToString("D", CultureInfo)
            Case TypeCode.Int32
                strResult = CType(NumberValue, Int32).ToString("D", CultureInfo)
            Case TypeCode.Int64
                strResult = CType(NumberValue, Int64).ToString("D", CultureInfo)
            Case TypeCode.UInt16
                strResult = CType(NumberValue, UInt16).ToString("D", CultureInfo)
            Case TypeCode.UInt32
                strResult = CType(NumberValue, UInt32).ToString("D", CultureInfo)
            Case TypeCode.UInt64
                strResult = CType(NumberValue, UInt64).ToString("D", CultureInfo)
            Case TypeCode.DateTime
                strResult = CType(NumberValue, Date).ToString("g", CultureInfo)
            Case Else
                strResult = NumberValue.ToString
        End Select

        Return strResult
    End Function

    ''' <summary>
    ''' Makes the same choices with InvariantCulture, so decimals come out as "¤1,234.50", negatives
    ''' as "(¤1,234.50)", and dates month first as "MM/dd/yyyy HH:mm". These are the forms
    ''' FixCurrency, FixDecimals and the DateTime branch of GetInvariantValueFromString look for.
    ''' </summary>
    Public Function GetInvariantNumericString(ByVal NumberValue As Object) As String
        Dim strResult As String
        Dim NumberType As Type = NumberValue.GetType

        Select Case System.Type.GetTypeCode(NumberType)
            Case TypeCode.Single
                strResult = CSng(Val(NumberValue)).ToString("r", System.Globalization.CultureInfo.InvariantCulture)
            Case TypeCode.Double
                strResult = CDbl(Val(NumberValue)).ToString("r", System.Globalization.CultureInfo.InvariantCulture)
            Case TypeCode.Decimal
                strResult = CDec(Val(NumberValue)).ToString("c", System.Globalization.CultureInfo.InvariantCulture)
            Case TypeCode.Boolean
                If CType(NumberValue, Boolean) = True Then
                    strResult = "1"
                Else
                    strResult = "0"
                End If
            Case TypeCode.Int16
                strResult = CShort(Val(NumberValue)).ToString("D", System.Globalization.CultureInfo.InvariantCulture)
            Case TypeCode.Int32
                strResult = CInt(Val(NumberValue)).ToString("D", System.Globalization.CultureInfo.InvariantCulture)
            Case TypeCode.Int64
                ' Int64 and UInt64 are converted directly rather than through Val, whose Double
                ' result holds only about 15 significant digits.
                strResult = CLng(NumberValue).ToString("D", System.Globalization.CultureInfo.InvariantCulture)
            Case TypeCode.UInt16
                strResult = CUShort(Val(NumberValue)).ToString("D", System.Globalization.CultureInfo.InvariantCulture)
            Case TypeCode.UInt32
                strResult = CUInt(Val(NumberValue)).ToString("D", System.Globalization.CultureInfo.InvariantCulture)
            Case TypeCode.UInt64
                strResult = CULng(NumberValue).ToString("D", System.Globalization.CultureInfo.InvariantCulture)
            Case TypeCode.DateTime
                strResult = CType(NumberValue, Date).ToString("g", System.Globalization.CultureInfo.InvariantCulture)
            Case Else
                strResult = NumberValue.ToString
        End Select

        Return strResult
    End Function

    ''' <summary>
    ''' ReturnType picks the conversion and the result is boxed in Object; an unlisted type code
    ''' returns Value unchanged as a String.
    ''' </summary>
    Public Function GetInvariantValueFromString(ByVal Value As String, ByVal ReturnType As TypeCode) As Object
        Select Case ReturnType
            Case TypeCode.Boolean
                ' Only "1" is True, matching what GetInvariantNumericString writes, so "True" or
                ' "yes" give False.
                If Value = "1" Then
                    Return True
                Else
                    Return False
                End If
            Case TypeCode.DateTime
                ' The invariant form (month first, as GetInvariantNumericString writes it) is read
                ' with the invariant culture; other text is parsed with current-culture rules.
                Dim dtmValue As Date
                If Date.TryParseExact(Value, "g", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, dtmValue) Then Return dtmValue
                Return CType(Value, Date)
            Case TypeCode.Decimal
                ' FixCurrency first removes the currency symbol and turns parentheses into a sign.
                ' The value then passes through Double twice, in FixCurrency and here, so about 15
                ' significant digits survive.
                Dim strValue As String = FixCurrency(Value)
                Return CDec(Val(strValue))
            Case TypeCode.Double
                ' Text in the invariant form is read with the invariant separators, other text
                ' with those of the current culture (see FixDecimals). Val returns 0 for non-numeric
                ' text, and the integer conversions round half to even and throw OverflowException
                ' out of range. In a culture using "," as decimal separator, "1.234,56" gives 1235
                ' for Int32.
                Dim strValue As String = FixDecimals(Value)
                Return CDbl(Val(strValue))
            Case TypeCode.Int16
                Dim strValue As String = FixDecimals(Value)
                Return CShort(Val(strValue))
            Case TypeCode.Int32
                Dim strValue As String = FixDecimals(Value)
                Return CInt(Val(strValue))
            Case TypeCode.Int64
                Dim strValue As String = FixDecimals(Value)
                ' Digits alone are read exactly; Val goes through Double, which holds about 15 digits.
                Dim lngValue As Long
                Return If(Long.TryParse(strValue, System.Globalization.NumberStyles.AllowLeadingSign, System.Globalization.CultureInfo.InvariantCulture, lngValue), lngValue, CLng(Val(strValue)))
            Case TypeCode.Single
                Dim strValue As String = FixDecimals(Value)
                ' CSng narrows Val's Double, so digits beyond about seven significant ones are
                ' lost.
                Return CSng(Val(strValue))
            Case TypeCode.UInt16
                Dim strValue As String = FixDecimals(Value)
                Return CUShort(Val(strValue))
            Case TypeCode.UInt32
                Dim strValue As String = FixDecimals(Value)
                Return CUInt(Val(strValue))
            Case TypeCode.UInt64
                Dim strValue As String = FixDecimals(Value)
                Dim ulngValue As ULong
                ' Takes the same exact path as Int64. A leading "-" parses only for zero; other
                ' negatives fall through to CULng, which throws OverflowException.
                Return If(ULong.TryParse(strValue, System.Globalization.NumberStyles.AllowLeadingSign, System.Globalization.CultureInfo.InvariantCulture, ulngValue), ulngValue, CULng(Val(strValue)))
            Case Else
                Return Value
        End Select
    End Function

    ''' <summary>
    ''' Rewrites text into the form Val reads: no group marks, "." as decimal point, and at most one
    ''' leading "-".
    ''' </summary>
    Private Function FixDecimals(ByVal Value As String) As String
        Dim IsNegative As Boolean
        ' Text that also parses as invariant keeps the invariant separators, so "1.234" is read as
        ' 1.234 even in a culture where "." groups thousands.
        Dim CultureInfo As System.Globalization.CultureInfo = New System.Globalization.CultureInfo(Me.GetCurrentCultureName)
        ' Text in the invariant form, as GetInvariantNumericString writes it (no group marks, "." as
        ' the decimal point), keeps the invariant separators.
        If Double.TryParse(Value, System.Globalization.NumberStyles.Float Or System.Globalization.NumberStyles.AllowParentheses, System.Globalization.CultureInfo.InvariantCulture, Nothing) Then CultureInfo = System.Globalization.CultureInfo.InvariantCulture

        Dim strValue As String = Value
        ' Currency separators are used even for plain numbers.
        Dim strSeparator As String = CultureInfo.NumberFormat.CurrencyDecimalSeparator
        Dim strGroup As String = CultureInfo.NumberFormat.CurrencyGroupSeparator

        ' Group marks go before the decimal separator is replaced: with "." grouping and ","
        ' decimals, "1.234,56" becomes "1234,56" and then "1234.56", while the other order would
        ' give "1.234.56" and then "123456".
        strValue = strValue.Replace(strGroup, "")
        strValue = strValue.Replace(strSeparator, ".")
        strValue = strValue.Replace(" ", "")

        ' A leading or trailing "-" or any "(" makes the result negative, and one leading "-" is
        ' added. "(12,50)" in a culture using "," gives "-12.50"; the "-" of an exponent, as in
        ' "1E-05", stays.
        If strValue.Trim("-"c) <> strValue Then IsNegative = True
        strValue = strValue.Trim("-"c)

        If strValue.Contains("(") Then IsNegative = True
        strValue = strValue.Replace("(", "")
        strValue = strValue.Replace(")", "")

        If IsNegative Then
            strValue = "-" & strValue
        End If

        Return strValue
    End Function

    ''' <summary>
    ''' Produces invariant number text for the Decimal branch. "(¤1,234.50)" loses "¤" and then ","
    ''' to give "(1234.50)", which FixDecimals reads as invariant and turns into "-1234.50".
    ''' </summary>
    Private Function FixCurrency(ByVal Value As String) As String
        Dim CultureInfo As System.Globalization.CultureInfo = New System.Globalization.CultureInfo(Me.GetCurrentCultureName)
        ' The currency symbol ("¤" from GetInvariantNumericString, or the culture's own) goes first,
        ' since Val stops at the first character that is not part of a number. Text with "¤" is in
        ' the invariant form, whose group marks go with it, so that FixDecimals keeps its ".".
        Dim strValue As String = Value.Replace(System.Globalization.CultureInfo.InvariantCulture.NumberFormat.CurrencySymbol, "")
        If strValue <> Value Then strValue = strValue.Replace(System.Globalization.CultureInfo.InvariantCulture.NumberFormat.CurrencyGroupSeparator, "")
        strValue = FixDecimals(strValue.Replace(CultureInfo.NumberFormat.CurrencySymbol, ""))
        ' Val reformats the number with the invariant "g" format so the caller's Val reads it back
        ' unchanged; "-1234.50" comes out as "-1234.5".
        strValue = Val(strValue).ToString("g", System.Globalization.CultureInfo.InvariantCulture)
        Return strValue
    End Function
End Class
End Namespace
