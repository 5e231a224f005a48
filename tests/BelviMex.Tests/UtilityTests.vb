Imports System.IO
Imports System.Windows.Forms
Imports BelviMex.Forms.Tools
Imports BelviMex.Utility
Imports BelviMex.Utility.INI
Imports Xunit

Public Class UtilityTests
    <Fact>
    Public Sub TokensExpandWindowsAndBelviMexFolders()
        Dim strBase As String = ""
        FileUtilities.GetSpecialDirectory(FileUtilities.SpecialDirectoryConstant.sdc_BelviMex, strBase)
        ' %LANGUAGE% becomes the Language folder under the BelviMex base folder.
        Assert.Equal(Path.Combine(strBase, "Language") & "\de.LNG", Tokens.Resolve("%LANGUAGE%\de.LNG"))
        ' A lower-case token that names a Windows folder expands to the matching Environment
        ' folder.
        Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\x", Tokens.Resolve("%common_appdata%\x"))
        ' Contains checks a path for one named token without expanding it.
        Assert.True(Tokens.Contains("%EIS%\in", Tokens.TokenName.EIS))
    End Sub

    <Fact>
    Public Sub PathsSectionOverridesABelviMexFolderAndUnknownTokensStopExpansion()
        ' A PATHS value named for a folder replaces the default BelviMex folder for that folder's
        ' token.
        IniFile.SetValue(Of String)(HiveConstants.LocalMachine, "PATHS", "GraphicsFolder", "G:\Graphics")
        Try
            Assert.Equal("G:\Graphics\logo.png", Tokens.Resolve("%GRAPHICS%\logo.png"))
        Finally
            IniFile.DeleteValue(HiveConstants.LocalMachine, "PATHS", "GraphicsFolder")
        End Try
        ' Each unmapped placeholder reads its own PATHS value.
        IniFile.SetValue(Of String)(HiveConstants.LocalMachine, "PATHS", "Local_NoMapped", "L:\Local")
        IniFile.SetValue(Of String)(HiveConstants.LocalMachine, "PATHS", "Public_NoMapped", "P:\Public")
        Try
            Assert.Equal("P:\Public\a.ini", Tokens.Resolve("%PUBLIC_NO_MAPPED%\a.ini"))
        Finally
            IniFile.DeleteValue(HiveConstants.LocalMachine, "PATHS", "Local_NoMapped")
            IniFile.DeleteValue(HiveConstants.LocalMachine, "PATHS", "Public_NoMapped")
        End Try
        ' Expansion stops at the first placeholder it does not know.
        Assert.Equal("%FOO%\%APPDATA%", Tokens.Resolve("%FOO%\%APPDATA%"))
        ' A single "%" without a closing mark is kept.
        Assert.Equal("50%", Tokens.Resolve("50%"))
    End Sub

    <Fact>
    Public Sub CompressionRoundTripsText()
        ' Fifty repeats make the text compressible. The umlauts need UTF-8 to come back unchanged.
        Dim strText As String = String.Concat(Enumerable.Repeat("IDEF document text äöü ", 50))
        Dim strPacked As String = Compression.CompressToBase64String(strText, Text.Encoding.UTF8)
        ' Even after Base64 adds about a third to the size, the packed text must be shorter than
        ' the input.
        Assert.True(strPacked.Length < strText.Length)
        Assert.Equal(strText, Compression.DeCompressFromBase64String(strPacked, Text.Encoding.UTF8))
    End Sub

    <Fact>
    Public Sub TimeSyncRaisesTimeElapsedEachInterval()
        Dim oSync As New TimeSync
        Dim intCount As Integer = 0
        ' Interlocked is used because TimeElapsed may be raised on a thread other than the test's.
        AddHandler oSync.TimeElapsed, Sub(sender, e) Threading.Interlocked.Increment(intCount)
        oSync.TimeUnit = TimeSync.TimeUnitConstants.Seconds
        ' With a one-second interval, two events should arrive within the five-second wait below.
        oSync.TimeInterval = 1
        oSync.Enabled = True
        Dim dtEnd As Date = Now.AddSeconds(5)
        Do Until intCount >= 2 OrElse Now > dtEnd
            Threading.Thread.Sleep(50)
        Loop
        ' Disabling the timer stops further events before the assert.
        oSync.Enabled = False
        Assert.True(intCount >= 2)
    End Sub

    <Fact>
    Public Sub ListViewColumnSorterOrdersRowsByColumnText()
        Dim aItems() As ListViewItem = {New ListViewItem({"x", "beta"}), New ListViewItem({"x", "Alpha"}), New ListViewItem({"x", "gamma"})}
        ' Sorting descending by the column at index 1 gives gamma, beta, Alpha.
        Array.Sort(aItems, New ListViewColumnSorter With {.SortColumn = 1, .Order = SortOrder.Descending})
        Assert.Equal({"gamma", "beta", "Alpha"}, aItems.Select(Function(i) i.SubItems(1).Text).ToArray())
        ' A row without the sort column compares equal to every row.
        Assert.Equal(0, New ListViewColumnSorter With {.SortColumn = 3, .Order = SortOrder.Ascending}.Compare(aItems(0), aItems(1)))
    End Sub

    <Fact>
    Public Sub AppSettingsFindsTheSettingsFileAndItsFolders()
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "BelviMexTestsApp")
        Directory.CreateDirectory(strFolder)
        Dim strFile As String = Path.Combine(strFolder, "belvimex.ini")
        IO.File.WriteAllText(strFile, "[Core]" & vbCrLf & "Server=127.0.0.1" & vbCrLf)
        Using oSettings As New AppSettings(strFile)
            Assert.Equal("belvimex.ini", oSettings.ShortFilename)
            ' Folder strings may end with either separator, so both kinds are trimmed before
            ' comparing.
            Assert.Contains(oSettings.SettingFolders, Function(f) f.Internal.TrimEnd("\"c, "/"c) = strFolder)
            Dim strValue As String = Nothing, strReadFrom As String = Nothing
            ' Read returns True when the key is found, and it gives both the value and the folder
            ' the value was read from.
            Assert.True(oSettings.Read("Core", "Server", strValue, strReadFrom))
            Assert.Equal("127.0.0.1", strValue)
            Assert.Equal(strFolder, strReadFrom.TrimEnd("\"c, "/"c))
        End Using
    End Sub

    <Fact>
    Public Sub InvariantNumbersReadBack()
        Dim oConverter As New BelviMex.Globalization.Conversion.DataConverter
        Dim oCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        ' The amount is written and read under en-US. The old culture is restored in Finally so
        ' that en-US does not carry into other code on this thread.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        Try
            Dim strAmount As String = oConverter.GetInvariantNumericString(1234.5D)
            Assert.Equal(1234.5D, CDec(oConverter.GetInvariantValueFromString(strAmount, TypeCode.Decimal)))
            ' A leading dollar sign and a trailing zero are accepted, giving 12.5.
            Assert.Equal(12.5D, CDec(oConverter.GetInvariantValueFromString("$12.50", TypeCode.Decimal)))
        Finally
            System.Threading.Thread.CurrentThread.CurrentCulture = oCulture
        End Try
    End Sub

    <Fact>
    Public Sub InvariantNumbersAndDatesReadBackUnderACultureWithOtherSeparators()
        Dim oConverter As New BelviMex.Globalization.Conversion.DataConverter
        Dim oCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim strZone As String = Environment.GetEnvironmentVariable("TZ")
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE")
        ' Etc/GMT-2 is UTC+2, because the sign is inverted in these zone names. ClearCachedData
        ' makes TimeZoneInfo read the new zone.
        Environment.SetEnvironmentVariable("TZ", "Etc/GMT-2")
        TimeZoneInfo.ClearCachedData()
        Try
            ' "." is the group mark and "," the decimal point here, dates are day first, and local
            ' time is two hours ahead of UTC.
            Assert.Equal(1234.5, CDbl(oConverter.GetInvariantValueFromString(oConverter.GetInvariantNumericString(1234.5), TypeCode.Double)))
            Assert.Equal(-1234.5D, CDec(oConverter.GetInvariantValueFromString(oConverter.GetInvariantNumericString(-1234.5D), TypeCode.Decimal)))
            ' Small values such as 0.00001 and -0.00002 must survive the round trip as well.
            Assert.Equal(0.00001, CDbl(oConverter.GetInvariantValueFromString(oConverter.GetInvariantNumericString(0.00001), TypeCode.Double)))
            Assert.Equal(-0.00002, CDbl(oConverter.GetInvariantValueFromString(oConverter.GetInvariantNumericString(-0.00002), TypeCode.Double)))
            Dim dtmChristmas As New Date(2024, 12, 25, 8, 0, 0)
            ' The date goes out through GetInvariantNumericString and must come back equal.
            Assert.Equal(dtmChristmas, CDate(oConverter.GetInvariantValueFromString(oConverter.GetInvariantNumericString(dtmChristmas), TypeCode.DateTime)))
            ' Text in the culture's own form is still read with its separators, day first.
            Assert.Equal(1234.56, CDbl(oConverter.GetInvariantValueFromString("1.234,56", TypeCode.Double)))
            ' A trailing euro sign is accepted.
            Assert.Equal(1234.5D, CDec(oConverter.GetInvariantValueFromString("1.234,50 " & ChrW(&H20AC), TypeCode.Decimal)))
            ' "25.12.2024" is read day first.
            Assert.Equal(New Date(2024, 12, 25), CDate(oConverter.GetInvariantValueFromString("25.12.2024", TypeCode.DateTime)))
            ' A local time of 10:00 at UTC+2 gives 08:00Z.
            Assert.Equal("2024-12-25T08:00:00Z", BelviMex.Globalization.Conversion.Dates.UTC(New Date(2024, 12, 25, 10, 0, 0, DateTimeKind.Local)))
            ' A value that is already UTC is written unchanged.
            Assert.Equal("2024-12-25T08:00:00Z", BelviMex.Globalization.Conversion.Dates.UTC(New Date(2024, 12, 25, 8, 0, 0, DateTimeKind.Utc)))
        Finally
            System.Threading.Thread.CurrentThread.CurrentCulture = oCulture
            ' TZ and the zone cache are restored so that other tests see the machine's zone again.
            Environment.SetEnvironmentVariable("TZ", strZone)
            TimeZoneInfo.ClearCachedData()
        End Try
    End Sub

    <Fact>
    Public Sub Large64BitIntegersKeepTheirDigits()
        Dim oConverter As New BelviMex.Globalization.Conversion.DataConverter
        ' 9007199254740993 is 2^53 + 1, which a Double cannot hold exactly, so the digits survive
        ' only if the conversion stays in integer types.
        Assert.Equal("9007199254740993", oConverter.GetInvariantNumericString(9007199254740993L))
        Assert.Equal("9223372036854775807", oConverter.GetInvariantNumericString(Long.MaxValue))
        ' ULong.MaxValue is above Long's range, so it checks the unsigned path.
        Assert.Equal("18446744073709551615", oConverter.GetInvariantNumericString(ULong.MaxValue))
        Assert.Equal(9007199254740993L, CLng(oConverter.GetInvariantValueFromString("9007199254740993", TypeCode.Int64)))
        ' Long.MinValue checks the negative end of the range.
        Assert.Equal(Long.MinValue, CLng(oConverter.GetInvariantValueFromString("-9223372036854775808", TypeCode.Int64)))
        Assert.Equal(ULong.MaxValue, CULng(oConverter.GetInvariantValueFromString("18446744073709551615", TypeCode.UInt64)))
    End Sub

    <Fact>
    Public Sub ReadObjectFillsTheSettingPropertiesFromTheRedirectedFileAndKeepsItsOwn()
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "BelviMexTestsRedirect")
        Dim strPlantFolder As String = Path.Combine(strFolder, "Plant")
        Directory.CreateDirectory(strPlantFolder)
        Dim strFile As String = Path.Combine(strFolder, "belvimex.ini")
        ' The main file names the Plant folder in its Redirect section and also holds its own
        ' Server value.
        IO.File.WriteAllText(strFile, "[Core]" & vbCrLf & "Server=127.0.0.1" & vbCrLf & "[Redirect]" & vbCrLf & "Folder=" & strPlantFolder & vbCrLf)
        IO.File.WriteAllText(Path.Combine(strPlantFolder, "plant.ini"), "[Core]" & vbCrLf & "Server=10.0.0.9" & vbCrLf)
        Using oSettings As New AppSettings(strFile)
            ' ReadObject is expected to follow the redirect to plant.ini and fill Server from that
            ' file.
            Assert.Equal("10.0.0.9", oSettings.ReadObject(Of RedirectedServerSettings)().Server)
            Dim strValue As String = Nothing, strReadFrom As String = Nothing
            Assert.True(oSettings.Read("Core", "Server", strValue, strReadFrom))
            ' Read of the same key still gives the main file's own value.
            Assert.Equal("127.0.0.1", strValue)
        End Using
    End Sub
End Class

''' <summary>
''' The test expects ReadObject to use the three shared properties below as the section, key and
''' file of the redirect.
''' </summary>
Public Class RedirectedServerSettings
    Inherits ApplicationSettingObject

    Public Shared ReadOnly Property RedirectionSection() As String = "Redirect"
    Public Shared ReadOnly Property RedirectionKey() As String = "Folder"
    Public Shared ReadOnly Property RedirectionFile() As String = "plant.ini"

    ''' <summary>
    ''' ReadObject reads this object's properties from the Core section.
    ''' </summary>
    Public Overrides ReadOnly Property SectionName() As String
        Get
            Return "Core"
        End Get
    End Property

    ' The setting attribute is not the property's first.
    <System.ComponentModel.Description("Address of the server")>
    <AppSettingProperty(PropertyName:="Server")>
    Public Property Server() As String

    ''' <summary>
    ''' Only Server is set; any other property name is ignored.
    ''' </summary>
    Public Overrides Sub SetProperty(ByVal propertyName As String, ByVal propertyValue As String)
        If propertyName = "Server" Then Server = propertyValue
    End Sub
End Class
