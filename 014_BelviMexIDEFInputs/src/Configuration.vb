Imports BelviMex.Utility.INI
Imports BelviMex.Globalization.Conversion
Imports BelviMex.IDEF.UDItoolkit

Namespace PFReader

    ''' <summary>
    ''' One configuration of the ProFicient reader engine (PF4MDIReaderEngine), edited by
    ''' PFReaderDialog. It is kept in the INI file (local machine) under EIS\PFReader\&lt;name&gt;;
    ''' New(Name) reads it and Save writes it.
    ''' </summary>
    Public Class Configuration
        Implements BelviMex.IDEF.IIDEFRouterConfig

        ''' <summary>The positions of the frequency units in PFReaderDialog's unit list.</summary>
        Public Enum TimeUnits As Integer
            ''' <summary>
            ''' FrequencyUnit stores the member's integer value, and members count up from 0 in
            ''' declaration order (Seconds = 0, Minutes = 1, … Years = 7), so reordering or
            ''' inserting members changes the meaning of values already saved in the INI file.
            ''' </summary>
            Seconds
            Minutes
            Hours
            Days
            Weeks
            Months
            Quarter
            Years
        End Enum

        ''' <summary>
        ''' Forms the tail of Key, so it has to hold the right name before any INI read or write.
        ''' </summary>
        Private mstrConfigurationName As String = ""
        Private mstrDSN As String = ""
        ''' <summary>
        ''' Neither New(Name) nor Save touches this field, so it stays "" until the
        ''' HandledDocumentTypes setter assigns it.
        ''' </summary>
        Private mstrHandledDocumentTypes As String = ""
        ''' <summary>
        ''' "" means no folder was chosen; the StorePath getter then computes a default instead of
        ''' returning this field.
        ''' </summary>
        Private mstrStorePath As String = ""
        Private mstrArchivePath As String = ""
        ''' <summary>
        ''' Stays "" until the GUID getter is first read, which creates the value and keeps it here.
        ''' </summary>
        Private mstrGUID As String = ""
        ''' <summary>
        ''' "" means ClientID falls back to GUID.
        ''' </summary>
        Private mstrClientID As String = ""
        ''' <summary>
        ''' The same object is returned by the TableSuppressions property, so changes made through
        ''' that property are what Save writes.
        ''' </summary>
        Private moTableSuppressions As New TableSuppressions

        ''' <summary>
        ''' The name stays "", so Key is the bare EIS\PFReader\ path until ConfigurationName is set;
        ''' calling Save before that writes under that bare key.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>Reads the named configuration; values not stored keep their defaults.</summary>
        Public Sub New(ByVal ConfigurationName As String)
            ' Must run first because Key, used by every read below, is built from this name.
            mstrConfigurationName = ConfigurationName
            mstrDSN = IniFile.GetValue(Of String)(HiveConstants.Local, Key, "DSN", "")
            ' Each default passed in is the property's current initializer value, so a missing
            ' entry leaves it unchanged; for example, with no FrequencyInterval entry the value
            ' stays 1 and FrequencyUnit stays Minutes (1).
            FrequencyInterval = IniFile.GetValue(Of Integer)(HiveConstants.Local, Key, "FrequencyInterval", FrequencyInterval)
            FrequencyUnit = IniFile.GetValue(Of Integer)(HiveConstants.Local, Key, "FrequencyUnit", FrequencyUnit)
            ' Flags are stored as text through Booleans.Bool, so they are read back through
            ' ReadFlag, which uses the same conversion in both directions.
            SyncDateEnabled = ReadFlag("SyncDateEnabled", SyncDateEnabled)
            ' Saved in the sortable "s" pattern (yyyy-MM-ddTHH:mm:ss) and parsed with the
            ' invariant culture, so the round trip doesn't depend on regional settings; when the
            ' entry is missing, today's midnight in that pattern is parsed; text that isn't a date
            ' makes Date.Parse throw a FormatException and the constructor fails.
            SyncDate = Date.Parse(IniFile.GetValue(Of String)(HiveConstants.Local, Key, "SyncDate", SyncDate.ToString("s")), System.Globalization.CultureInfo.InvariantCulture)
            UDIEnabled = ReadFlag("UDIEnabled", UDIEnabled)
            MDIEnabled = ReadFlag("MDIEnabled", MDIEnabled)
            ProcessEventEnabled = ReadFlag("ProcessEventEnabled", ProcessEventEnabled)
            SamplingRequirementEnabled = ReadFlag("SamplingRequirementEnabled", SamplingRequirementEnabled)
            EmployeeSecurityEnabled = ReadFlag("EmployeeSecurityEnabled", EmployeeSecurityEnabled)
            ResetUDIDates = ReadFlag("ResetUDIDates", False)
            ResetEmplSecDates = ReadFlag("ResetEmplSecDates", False)
            RouteByID = ReadFlag("RouteByID", False)
            FilterEnabled = ReadFlag("FilterEnabled", False)
            FilterIndex = IniFile.GetValue(Of Integer)(HiveConstants.Local, Key, "FilterIndex", FilterIndex)
            ' The fallback is the fresh list's own GetData text, so when the entry is missing
            ' SetData gets back what the list already holds.
            moTableSuppressions.SetData(IniFile.GetValue(Of String)(HiveConstants.Local, Key, "TableSuppressions", moTableSuppressions.GetData()))
            ' The raw field is read, not the StorePath property, so an unset path stays "" and the
            ' default folder keeps being computed when the path is read.
            mstrStorePath = IniFile.GetValue(Of String)(HiveConstants.Local, Key, "StorePath", "")
            mstrArchivePath = IniFile.GetValue(Of String)(HiveConstants.Local, Key, "ArchivePath", "")
            ArchiveEnabled = ReadFlag("ArchiveEnabled", False)
            ' "" when this configuration was never saved; a GUID is then created lazily by the
            ' GUID getter.
            mstrGUID = IniFile.GetValue(Of String)(HiveConstants.Local, Key, "GUID", "")
            mstrClientID = IniFile.GetValue(Of String)(HiveConstants.Local, Key, "ClientID", "")
        End Sub

        ''' <summary>Writes the configuration under EIS\PFReader\&lt;ConfigurationName&gt;.</summary>
        Public Sub Save()
            ' DSN, StorePath and ArchivePath are written from their raw fields, so a computed
            ' default store folder is never stored.
            IniFile.SetValue(Of String)(HiveConstants.Local, Key, "DSN", mstrDSN)
            IniFile.SetValue(Of Integer)(HiveConstants.Local, Key, "FrequencyInterval", FrequencyInterval)
            IniFile.SetValue(Of Integer)(HiveConstants.Local, Key, "FrequencyUnit", FrequencyUnit)
            IniFile.SetValue(Of String)(HiveConstants.Local, Key, "SyncDateEnabled", Booleans.Bool(SyncDateEnabled))
            ' The "s" pattern has no fractional seconds, so any sub-second part of SyncDate is
            ' lost on save.
            IniFile.SetValue(Of String)(HiveConstants.Local, Key, "SyncDate", SyncDate.ToString("s"))
            IniFile.SetValue(Of String)(HiveConstants.Local, Key, "UDIEnabled", Booleans.Bool(UDIEnabled))
            IniFile.SetValue(Of String)(HiveConstants.Local, Key, "MDIEnabled", Booleans.Bool(MDIEnabled))
            IniFile.SetValue(Of String)(HiveConstants.Local, Key, "ProcessEventEnabled", Booleans.Bool(ProcessEventEnabled))
            IniFile.SetValue(Of String)(HiveConstants.Local, Key, "SamplingRequirementEnabled", Booleans.Bool(SamplingRequirementEnabled))
            IniFile.SetValue(Of String)(HiveConstants.Local, Key, "EmployeeSecurityEnabled", Booleans.Bool(EmployeeSecurityEnabled))
            IniFile.SetValue(Of String)(HiveConstants.Local, Key, "ResetUDIDates", Booleans.Bool(ResetUDIDates))
            IniFile.SetValue(Of String)(HiveConstants.Local, Key, "ResetEmplSecDates", Booleans.Bool(ResetEmplSecDates))
            IniFile.SetValue(Of String)(HiveConstants.Local, Key, "RouteByID", Booleans.Bool(RouteByID))
            IniFile.SetValue(Of String)(HiveConstants.Local, Key, "FilterEnabled", Booleans.Bool(FilterEnabled))
            IniFile.SetValue(Of Integer)(HiveConstants.Local, Key, "FilterIndex", FilterIndex)
            IniFile.SetValue(Of String)(HiveConstants.Local, Key, "TableSuppressions", moTableSuppressions.GetData())
            IniFile.SetValue(Of String)(HiveConstants.Local, Key, "StorePath", mstrStorePath)
            IniFile.SetValue(Of String)(HiveConstants.Local, Key, "ArchivePath", mstrArchivePath)
            IniFile.SetValue(Of String)(HiveConstants.Local, Key, "ArchiveEnabled", Booleans.Bool(ArchiveEnabled))
            ' GUID and ClientID are written through their properties: the first Save of a new
            ' configuration creates and stores a GUID, and an unset ClientID is written as that
            ' GUID, so after reloading mstrClientID is no longer "".
            IniFile.SetValue(Of String)(HiveConstants.Local, Key, "GUID", GUID)
            IniFile.SetValue(Of String)(HiveConstants.Local, Key, "ClientID", ClientID)
        End Sub

        ''' <summary>
        ''' Builds the INI section path from the name; for example, the name "Line1" gives
        ''' EIS\PFReader\Line1.
        ''' </summary>
        Private ReadOnly Property Key() As String
            Get
                Return "EIS\PFReader\" & mstrConfigurationName
            End Get
        End Property

        ''' <summary>
        ''' Turns the Boolean default into text so the string GetValue can return it for a missing
        ''' entry, then converts the text back; a missing entry therefore yields DefaultValue.
        ''' </summary>
        Private Function ReadFlag(ByVal Name As String, ByVal DefaultValue As Boolean) As Boolean
            Return Booleans.Bool(IniFile.GetValue(Of String)(HiveConstants.Local, Key, Name, Booleans.Bool(DefaultValue)))
        End Function

#Region "IIDEFRouterConfig"

        Public Property ConfigurationName() As String Implements BelviMex.IDEF.IIDEFRouterConfig.ConfigurationName
            Get
                Return mstrConfigurationName
            End Get
            Set(ByVal value As String)
                ' Nothing is stored as "", so the field is never Nothing and Key never has to
                ' handle it.
                mstrConfigurationName = If(value, "")
            End Set
        End Property

        Public ReadOnly Property Description() As String Implements BelviMex.IDEF.IIDEFRouterConfig.Description
            Get
                Return "ProFicient database reader"
            End Get
        End Property

        Public Property DSN() As String Implements BelviMex.IDEF.IIDEFRouterConfig.DSN
            Get
                Return mstrDSN
            End Get
            Set(ByVal value As String)
                mstrDSN = If(value, "")
            End Set
        End Property

        Public ReadOnly Property IDEFConfigurationType() As String Implements BelviMex.IDEF.IIDEFRouterConfig.IDEFConfigurationType
            Get
                ' The same word as the section segment in Key.
                Return "PFReader"
            End Get
        End Property

        ''' <summary>Set by the writer the reader is joined to (not stored with the reader).</summary>
        Public Property HandledDocumentTypes() As String Implements BelviMex.IDEF.IIDEFRouterConfig.HandledDocumentTypes
            Get
                Return mstrHandledDocumentTypes
            End Get
            Set(ByVal value As String)
                mstrHandledDocumentTypes = If(value, "")
            End Set
        End Property

#End Region

        ''' <summary>The help topic and the dialog's title.</summary>
        Public ReadOnly Property Title() As String
            Get
                Return "ProFicient Reader"
            End Get
        End Property

        ''' <summary>The number of FrequencyUnit between two passes.</summary>
        Public Property FrequencyInterval() As Integer = 1

        ''' <summary>A TimeUnits position.</summary>
        Public Property FrequencyUnit() As Integer = TimeUnits.Minutes

        ''' <summary>When set, passes fall on SyncDate plus whole frequencies.</summary>
        Public Property SyncDateEnabled() As Boolean

        ''' <summary>
        ''' Today has no time part, so a new configuration syncs from midnight of the day it was
        ''' created.
        ''' </summary>
        Public Property SyncDate() As Date = Today

        ''' <summary>
        ''' These five default to True, so a configuration with no stored entries enables all five.
        ''' </summary>
        Public Property UDIEnabled() As Boolean = True
        Public Property MDIEnabled() As Boolean = True
        Public Property ProcessEventEnabled() As Boolean = True
        Public Property SamplingRequirementEnabled() As Boolean = True
        Public Property EmployeeSecurityEnabled() As Boolean = True

        ''' <summary>The next pass reads the whole structure (UDI) database again.</summary>
        Public Property ResetUDIDates() As Boolean

        ''' <summary>The next pass reads all employee security records again.</summary>
        Public Property ResetEmplSecDates() As Boolean

        ''' <summary>UDI documents carry the record IDs as well as the names.</summary>
        Public Property RouteByID() As Boolean

        ''' <summary>
        ''' The setter keeps the given object itself without copying it, and Save later writes
        ''' whatever that object holds.
        ''' </summary>
        Public Property TableSuppressions() As TableSuppressions
            Get
                Return moTableSuppressions
            End Get
            Set(ByVal value As TableSuppressions)
                moTableSuppressions = value
            End Set
        End Property

        ''' <summary>The measurement data filter (dlgMeasurementData).</summary>
        Public Property FilterEnabled() As Boolean
        ''' <summary>
        ''' Kept as an integer that is saved and read back the same way as FrequencyInterval.
        ''' </summary>
        Public Property FilterIndex() As Integer = 1

        ''' <summary>The document store; by default IDEF\Store\&lt;name&gt; in the BelviMex folder.</summary>
        Public Property StorePath() As String
            Get
                ' A stored, non-empty path always wins over the computed default.
                If mstrStorePath <> "" Then Return mstrStorePath
                Dim lstrFolder As String = ""
                ' GetSpecialDirectory fills lstrFolder through its ByRef argument; if it leaves it
                ' "", Path.Combine ignores the empty part and the result is the relative path
                ' IDEF\Store\<name>.
                Utility.FileUtilities.GetSpecialDirectory(Utility.FileUtilities.SpecialDirectoryConstant.sdc_BelviMex, lstrFolder)
                ' Computed on every read from the current name, so renaming the configuration
                ' moves the default store; for example, the name "Line1" gives <BelviMex
                ' folder>\IDEF\Store\Line1.
                Return IO.Path.Combine(lstrFolder, "IDEF", "Store", mstrConfigurationName)
            End Get
            Set(ByVal value As String)
                ' Setting "" or Nothing restores the computed default.
                mstrStorePath = If(value, "")
            End Set
        End Property

        Public Property ArchivePath() As String
            Get
                Return mstrArchivePath
            End Get
            Set(ByVal value As String)
                mstrArchivePath = If(value, "")
            End Set
        End Property

        Public Property ArchiveEnabled() As Boolean

        ''' <summary>The key of this reader's suppression state record; made once and kept.</summary>
        Public ReadOnly Property GUID() As String
            Get
                ' "B" gives the 32 hex digits with hyphens inside braces, then upper-cased; the
                ' value lives only in memory until Save writes it, so two objects loaded before
                ' any Save each make a different GUID.
                If mstrGUID = "" Then mstrGUID = System.Guid.NewGuid().ToString("B").ToUpperInvariant()
                Return mstrGUID
            End Get
        End Property

        ''' <summary>The signature the reader's documents carry to the writer; the GUID unless set.</summary>
        Public Property ClientID() As String
            Get
                ' Reading GUID here may create it, so even reading ClientID can fix this
                ' configuration's GUID.
                If mstrClientID = "" Then Return GUID
                Return mstrClientID
            End Get
            Set(ByVal value As String)
                ' Clearing the value (to "" or Nothing) makes ClientID follow GUID again.
                mstrClientID = If(value, "")
            End Set
        End Property

    End Class

End Namespace
