Imports System.Xml
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports BelviMex.Utility.INI

Partial Public Class UDIReader

#Region "Member Variables"

    Private moxmlDoc As XmlDocument
    Private moDatabase As BelviMex.Interop.quameTo.Database
    Private moEventLogger As BelviMex.Diagnostics.EventLogger
    Private moFileHandler As FileHandler
    Private moSettings As Settings 'persisted settings object
    Private moTableSuppressions As TableSuppressions 'list of tables that are suppressed
    Private moStatusEngine As StatusEngine
    Private moParentWriter As IIDEFRouterOutput
    Private mblnRouteByID As Boolean 'Indicates whether the reader routes its results 
    'directly to the DB via outqueue OR whether it sends this info to central routing
    'using the parent writer
    Private mstrDSN As String = ""

    Private mstrConfigurationName As String

    'Time of last query
    Private mdatLastQueryTime As Date

    'Error Handling & Other
    Private mstrErrorMessage As String
    Private mblnFailure As Boolean

    Private mblnPF45OrHigher As Boolean
    Private mblnVersionCalculated As Boolean

    Private mblnEnabled As Boolean
    Private mdatQueryTime As DateTime

    Private mintSelectTimeOffset As Integer
    Private mintLoggingLevel As Integer

#End Region

    'Suspend processing if battery is below this level (default = 10%)
    Private msngBatterySuspendLevel As Single

    'If true, AC Power is present, and battery
    'is charging, allows UDI processing to proceed
    'below the BatterySuspendLevel
    Private mblnBatterySuspendChargeOverride As Boolean

#Region "Constructor & Properties"

    ''' <summary>
    ''' Logging level, select offset and battery settings are read from the local machine INI
    ''' only here. Changing them takes effect only for a new instance. The defaults are 1, 2, 10
    ''' percent and override on. ClientID is the reader's, which its documents carry (By) to the
    ''' writer's signature check.
    ''' </summary>
    Public Sub New(ByVal Configuration As IIDEFRouterConfig, ByVal StorePath As String, Optional ByVal ClientID As String = "")

        moEventLogger = New BelviMex.Diagnostics.EventLogger()
        ' The component name is also the INI section for LoggingLevelFilter, so changing this
        ' string changes where the level is read from.
        moEventLogger.ComponentName = "EIS\Engines\" & Configuration.IDEFConfigurationType
        moEventLogger.ConfigurationName = Configuration.ConfigurationName
        moEventLogger.ConfigurationType = Configuration.IDEFConfigurationType
        moEventLogger.ConfigurationDescription = Configuration.Description
        mintLoggingLevel = IniFile.GetValue(Of Integer)( _
                BelviMex.Utility.INI.HiveConstants.LocalMachine, _
                moEventLogger.ComponentName, _
                "LoggingLevelFilter", _
                    1)

        moDatabase = New BelviMex.Interop.quameTo.Database

        moSettings = New Settings(Configuration.ConfigurationName)
        moTableSuppressions = New TableSuppressions()

        moFileHandler = New FileHandler(ClientID)
        ' CType throws InvalidCastException unless Configuration is a FileConfiguration.
        Dim fc As FileConfiguration = CType(moFileHandler.Configuration, FileConfiguration)
        fc.StorePath = StorePath

        mstrDSN = Configuration.DSN
        mstrConfigurationName = Configuration.ConfigurationName
        moxmlDoc = New XmlDocument

        mintSelectTimeOffset = IniFile.GetValue(Of Integer)( _
               BelviMex.Utility.INI.HiveConstants.LocalMachine, _
               "EIS\UDIToolkit", _
               "SelectTimeOffset", _
                    2)

        ' Read as Integer and widened to Single. It is compared against BatteryLifePercent
        ' times 100, so 10 means 10 percent.
        msngBatterySuspendLevel = IniFile.GetValue(Of Integer)( _
              BelviMex.Utility.INI.HiveConstants.LocalMachine, _
              "EIS\UDIToolkit", _
              "BatterySuspendLevel", _
                   10)
        ' Read as a string and converted by Bool. The default "1" turns the override on.
        mblnBatterySuspendChargeOverride = Globalization.Conversion.Booleans.Bool(IniFile.GetValue(Of String)( _
             BelviMex.Utility.INI.HiveConstants.LocalMachine, _
             "EIS\UDIToolkit", _
             "BatterySuspendChargeOverride", _
             "1"))
    End Sub


    Public Property EventLogger() As BelviMex.Diagnostics.EventLogger
        Get
            Return moEventLogger
        End Get
        Set(ByVal value As BelviMex.Diagnostics.EventLogger)
            moEventLogger = value
        End Set
    End Property

    Public Property StatusEngine() As StatusEngine
        Get
            Return moStatusEngine
        End Get
        Set(ByVal value As StatusEngine)
            moStatusEngine = value
        End Set
    End Property

    Public ReadOnly Property Failure() As Boolean
        Get
            Return mblnFailure
        End Get
    End Property

    Public ReadOnly Property ErrorMessage() As String
        Get
            Return mstrErrorMessage
        End Get
    End Property

    Property RouteByID() As Boolean
        Get
            Return mblnRouteByID
        End Get
        Set(ByVal value As Boolean)
            mblnRouteByID = value
        End Set
    End Property

    Property Enabled() As Boolean
        Get
            Return mblnEnabled
        End Get
        Set(ByVal value As Boolean)
            mblnEnabled = value
        End Set
    End Property

    Public Property Settings() As Settings
        Get
            Return moSettings
        End Get
        Set(ByVal value As Settings)
            moSettings = value
        End Set
    End Property

    Public Property TableSuppressions() As TableSuppressions
        Get
            Return moTableSuppressions
        End Get
        Set(ByVal value As TableSuppressions)
            moTableSuppressions = value
        End Set
    End Property

#End Region

#Region "XML Header/Node Writers"

    ''' <summary>
    ''' Given an XmlNode as input, attempt to return a properly formatted string version of its XML
    ''' </summary>
    ''' <param name="Node"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FormatXml(ByVal Node As XmlNode) As String
        ' Parsing requires a single well-formed root. On any failure the unformatted OuterXml
        ' is returned, but a Nothing node still throws from the Catch.
        Try
            Return Linq.XDocument.Parse(Node.OuterXml).ToString
        Catch Ex As Exception
            Return Node.OuterXml
        End Try
    End Function

    ''' <summary>
    ''' Given an string of XML as input, attempt to return a properly formatted string version of its XML
    ''' </summary>
    ''' <param name="xmlData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FormatXml(ByVal xmlData As String) As String
        Try
            ' Input that is not a single well-formed document is returned unchanged.
            Return Linq.XDocument.Parse(xmlData).ToString
        Catch ex As Exception
            Return xmlData
        End Try
    End Function

    ''' <summary>
    ''' Once a writer is set, WriterIsReady defers to its IsAvailable.
    ''' </summary>
    Public Sub SetParentWriter(ByRef IDEFWriter As IIDEFRouterOutput)
        moParentWriter = IDEFWriter
    End Sub


    ''' <summary>
    ''' Returns a properly formatted header XML response
    ''' </summary>
    ''' <param name="Type">Op|Tb</param>
    ''' <param name="SubType">NNNNN - Table ID|Operation ID</param>
    ''' <param name="User">User reporting the transaction</param>
    ''' <param name="Crtm">Create Date</param>
    ''' <param name="Edtm">Edit Date</param>
    ''' <returns>String (formatted XML header response or blank if error)</returns>
    ''' <remarks></remarks>
    Private Function GetXMLHeader( _
            ByVal Type As String, _
            ByVal SubType As String, _
            ByVal User As String, _
            ByVal Crtm As Date, _
            ByVal Edtm As Date) As XmlNode

        ' The element belongs to moxmlDoc and is returned unattached. It can be appended only
        ' to nodes of moxmlDoc unless it is imported into another document.
        Dim mxml As XmlNode = moxmlDoc.CreateElement("IDEF")

        ' Attributes are written in the order they are appended here.
        mxml.Attributes.Append(moxmlDoc.CreateAttribute("Version"))
        mxml.Attributes("Version").Value = "1.0"

        mxml.Attributes.Append(moxmlDoc.CreateAttribute("Type"))
        mxml.Attributes("Type").Value = Type

        mxml.Attributes.Append(moxmlDoc.CreateAttribute("SubType"))
        mxml.Attributes("SubType").Value = SubType

        mxml.Attributes.Append(moxmlDoc.CreateAttribute("User"))
        mxml.Attributes("User").Value = User

        mxml.Attributes.Append(moxmlDoc.CreateAttribute("Crtm"))
        mxml.Attributes("Crtm").Value = Globalization.Conversion.Dates.UTC(Crtm)

        mxml.Attributes.Append(moxmlDoc.CreateAttribute("Edtm"))
        mxml.Attributes("Edtm").Value = Globalization.Conversion.Dates.UTC(Edtm)

        Return mxml
    End Function

    Private Sub AddNode(ByRef NodeToAddTo As XmlNode, _
            ByVal NodeName As String, _
            ByVal Value As String)

        Dim mxml As XmlNode = moxmlDoc.CreateElement(NodeName)
        mxml.InnerText = Value
        NodeToAddTo.AppendChild(mxml)
    End Sub


    Private Sub AddNode(ByRef NodeToAddTo As XmlNode, _
                        ByVal NodeName As String, _
                        ByVal Value As Integer)
        Dim mxml As XmlNode = moxmlDoc.CreateElement(NodeName)
        mxml.InnerText = Value.ToString
        NodeToAddTo.AppendChild(mxml)
    End Sub

    Private Sub AddNode(ByVal NodeToAddTo As XmlNode, _
                    ByVal NodeName As String, _
                    ByVal Value As Double)
        Dim mxml As XmlNode = moxmlDoc.CreateElement(NodeName)
        ' The invariant culture keeps the decimal separator as "." on every machine, so 1.5
        ' never becomes "1,5".
        mxml.InnerText = Value.ToString(System.Globalization.CultureInfo.InvariantCulture)
        NodeToAddTo.AppendChild(mxml)
    End Sub


    Private Sub AddNode(ByVal NodeToAddTo As XmlNode, _
              ByVal NodeName As String, _
              ByVal Value As Date)

        Dim mdtm As Date = Value

        ' Dates that IsDefaultDate flags are written as 1970-01-01T00:00:00Z.
        If IsDefaultDate(Value) Then
            mdtm = DefaultDate()
        End If

        Dim mxml As XmlNode = moxmlDoc.CreateElement(NodeName)
        ' The date is built field by field with a literal Z and no time zone conversion, so
        ' Value must already be UTC. Fractional seconds are dropped, so 09:05:03.7 is written
        ' as 09:05:03Z.
        mxml.InnerText = mdtm.Year.ToString("0000") & "-" & _
                        mdtm.Month.ToString("00") & "-" & _
                        mdtm.Day.ToString("00") & "T" & _
                        mdtm.Hour.ToString("00") & ":" & _
                        mdtm.Minute.ToString("00") & ":" & _
                        mdtm.Second.ToString("00") & "Z"
        NodeToAddTo.AppendChild(mxml)

    End Sub

#End Region

    ''' <summary>
    ''' The cut-off time of a batch: the caller's batch time, or now when none is given.
    ''' </summary>
    Private Function CurrentTimeStamp(ByVal BatchTime As Date) As Date
        If BatchTime = Date.MinValue Then Return Now
        Return BatchTime
    End Function

#Region "Settings Accessor Methods"

    'Return the Last Edit Time that was stored for the specified item
    ' If datetime is unknown or cannot be fetched, return default datetime
    Private Function GetLastDate(ByVal Name As String) As DateTime
        ' Settings are checked first. A value with no stored entry is stored as DefaultDate
        ' straight away, so later calls no longer see NewValue.
        Dim mdtm As DateTime = moSettings.GetValue(Of DateTime)("LastEditTime_" & Name)
        If moSettings.NewValue Then
            mdtm = DefaultDate()
            moSettings.SetValue("LastEditTime_" & Name, mdtm)
        End If
        ' This also runs whenever the stored value counts as a default date. The legacy EIS
        ' key wins over the IDEF key, and both are deleted after being read. The migrated date
        ' is stored in their place.
        If IsDefaultDate(mdtm) Then
            'Attempt to find old Eis"LastEditDate for specified table
            Dim mstrRegistryPath As String = mstrConfigurationName & "\Reader"

            mdtm = IniFile.GetValue(Of DateTime)( _
                           BelviMex.Utility.INI.HiveConstants.LocalMachine, _
                           "EIS\" & mstrRegistryPath, _
                           Name & "LastEditTime", _
                               IniFile.GetValue(Of DateTime)( _
                                   BelviMex.Utility.INI.HiveConstants.LocalMachine, _
                                   "IDEF\" & mstrRegistryPath, _
                                   Name & "LastEditTime", _
                                       DefaultDate()))
            'Clear existing setting values
            IniFile.DeleteValue( _
                BelviMex.Utility.INI.HiveConstants.LocalMachine, _
                "EIS\" & mstrRegistryPath, _
                Name & "LastEditTime")
            IniFile.DeleteValue( _
               BelviMex.Utility.INI.HiveConstants.LocalMachine, _
               "IDEF\" & mstrRegistryPath, _
               Name & "LastEditTime")
            SetLastDate(Name, mdtm)
        End If
        Return mdtm
    End Function

    'Set the Last Edit Time that was retrieved for the specified item
    Private Sub SetLastDate(ByVal Name As String, ByVal LastEditTime As DateTime)
        moSettings.SetValue("LastEditTime_" & Name, LastEditTime)
    End Sub

    Private Function IsDefaultDate(ByVal DateToTest As DateTime) As Boolean
        ' Exactly 1960-12-31 23:59:59 and 1969-12-31 23:59:59 count as real dates. Any other
        ' date in 1970 or earlier counts as default, including all of 1970. For example,
        ' 1970-06-01 returns True and 1971-01-02 returns False.
        Dim mdtmMinDateTicks As New DateTime(1960, 12, 31, 23, 59, 59)
        Dim mdtmMaxDateTicks As New DateTime(1969, 12, 31, 23, 59, 59)

        If Date.Compare(DateToTest, mdtmMinDateTicks) = 0 Then Return False
        If Date.Compare(DateToTest, mdtmMaxDateTicks) = 0 Then Return False
        If DateToTest.Year <= 1970 Then Return True 'Handles special case of DateTime(1970, 1, 1, 23, 59, 59) - local 4 hour offset from 1-1-70 UTC 0:00:00
        Return False
    End Function

    Private Function DefaultDate() As DateTime
        ' Midnight at the start of 1970, so IsDefaultDate(DefaultDate()) is True.
        Return DateSerial(1970, 1, 1)
    End Function

    'Return the Enabled status for the specified item
    Private Function GetState(ByVal Name As String) As Boolean
        'Only read settings if not already present
        Dim mtsp As TableSuppression = moTableSuppressions.Item(Name)
        ' Each table's state is read from settings or INI only on its first call and then
        ' served from moTableSuppressions. Later changes to the stored state are not seen by
        ' this instance.
        If mtsp Is Nothing Then
            mtsp = New TableSuppression()
            mtsp.TableName = Name
            ' The entry is cached before its state is read, so if a read below throws, the
            ' entry stays in the list.
            moTableSuppressions.Add(mtsp)
            Dim mstrState As String = moSettings.GetValue(Of String)("State_" & Name)
            ' With no stored setting, the legacy EIS key is used, then the IDEF key, then
            ' "Enabled". Both legacy keys are deleted, and the result is stored in moSettings
            ' in their place.
            If moSettings.NewValue Then
                Dim mstrRegistryPath As String = mstrConfigurationName & "\Reader"

                mstrState = IniFile.GetValue(Of String)( _
                           BelviMex.Utility.INI.HiveConstants.LocalMachine, _
                           "EIS\" & mstrRegistryPath, _
                           Name, _
                               IniFile.GetValue(Of String)( _
                                   BelviMex.Utility.INI.HiveConstants.LocalMachine, _
                                   "IDEF\" & mstrRegistryPath, _
                                   Name, _
                                      "Enabled"))
                'Clear existing setting values
                IniFile.DeleteValue( _
                    BelviMex.Utility.INI.HiveConstants.LocalMachine, _
                    "EIS\" & mstrRegistryPath, _
                    Name)
                IniFile.DeleteValue( _
                  BelviMex.Utility.INI.HiveConstants.LocalMachine, _
                  "IDEF\" & mstrRegistryPath, _
                  Name)
                moSettings.SetValue("State_" & Name, mstrState)
            End If
            ' The comparison ignores case. Any value other than "enabled", for example
            ' "Disabled", leaves the table disabled.
            mtsp.Enabled = ((mstrState.ToUpper = "ENABLED"))
        End If
        Return mtsp.Enabled
    End Function

#End Region

#Region "Error Handling"

    Private Sub ResetErrors()
        mblnFailure = False
        mstrErrorMessage = ""
    End Sub


#End Region

    ''' <summary>
    ''' The result is cached after the first call, including outcomes from errors. No registry
    ''' key gives True. An exception while opening the key gives False. A missing or unparseable
    ''' Build_Number gives True and logs a warning. For example, "4.0.2" gives False, "4.5.1"
    ''' and "5.0.0" give True, and "4.0" gives True because it has fewer than three parts.
    ''' </summary>
    Public Function PFVersion45() As Boolean

        'So we don't have to read from the registry every time
        If mblnVersionCalculated Then Return mblnPF45OrHigher

        'Assume a Plant Floor 4.5 or Higher Database
        Dim mrk, mrkKey As Microsoft.Win32.RegistryKey
        mrkKey = Nothing
        Try
            mrk = Registry.LocalMachine
            mrkKey = mrk.OpenSubKey("Software\BelviMex International\BelviMex ProFicient", _
                                    RegistryKeyPermissionCheck.ReadSubTree, _
                                    System.Security.AccessControl.RegistryRights.QueryValues)
            If mrkKey Is Nothing Then
                'Assume Plant Floor 4.5 or higher
                mblnPF45OrHigher = True
                mblnVersionCalculated = True

                Return mblnPF45OrHigher

            End If
        Catch ex As Exception
            mblnVersionCalculated = True
            mblnPF45OrHigher = False
            Return mblnPF45OrHigher
        End Try

        Try
            ' A missing Build_Number makes GetValue return Nothing, so ToString throws and the
            ' Catch below assumes 4.5 or higher.
            Dim mstrBuildNum As String = mrkKey.GetValue("Build_Number").ToString
            Dim mstrArrBuildNum() As String = Split(mstrBuildNum, ".")

            ' UBound below 2 means fewer than three dot-separated parts.
            If UBound(mstrArrBuildNum) < 2 Then
                'Assume Plant Floor 4.5 or higher
                mblnVersionCalculated = True
                mblnPF45OrHigher = True

                Return mblnPF45OrHigher
            End If

            'No 3.4, 3.5 or 4.0
            If Convert.ToDouble(mstrArrBuildNum(0), System.Globalization.CultureInfo.InvariantCulture) < 4 Then
                mblnVersionCalculated = True
                mblnPF45OrHigher = False

                Return mblnPF45OrHigher

            ElseIf Convert.ToDouble(mstrArrBuildNum(0), System.Globalization.CultureInfo.InvariantCulture) = 4 And _
                   Convert.ToDouble(mstrArrBuildNum(1), System.Globalization.CultureInfo.InvariantCulture) < 5 Then
                mblnVersionCalculated = True
                mblnPF45OrHigher = False

                Return mblnPF45OrHigher
            End If

            'OK, It's 4.5 or higher
            mblnVersionCalculated = True
            mblnPF45OrHigher = True

        Catch ex As Exception
            If moEventLogger IsNot Nothing Then
                moEventLogger.LogEvent(3, _
                                       "Unable to retrieve PF database version from Registry.  Version 4.5 or higher assumed!", _
                                       False)
            End If
            mblnVersionCalculated = True
            mblnPF45OrHigher = True

        Finally
            mrkKey.Close()

        End Try
        Return mblnPF45OrHigher
    End Function

    ''' <summary>
    ''' If no parent then return true
    ''' If no status engine, return result (cannot notify)
    ''' Report status waiting if parent is not available to write files
    ''' </summary>
    ''' <returns>True if parent writer available, False Otherwise</returns>
    ''' <remarks>Callers typically should not attempt any database processing while Writer is not available.  
    ''' Could result in processing files out of sequence.</remarks>
    Private Function WriterIsReady() As Boolean
        ' With no parent writer, the reader is always treated as ready. The status message is
        ' set only when a writer exists, is unavailable, and a status engine is attached.
        If moParentWriter Is Nothing Then Return True
        If moParentWriter.IsAvailable() Then Return True
        If moStatusEngine Is Nothing Then Return False
        moStatusEngine.SetStatusMessage("Waiting for writer...")
        Return False
    End Function

    ''' <summary>
    ''' Wait for TempFileCount (files we have made in the temporary folder) 
    ''' to fall below the DefaultCountLimit before returning to caller
    ''' </summary> 
    ''' <remarks>This wait allows the reader to pause while (temp) results are routed</remarks>
    Private Function WaitForQueue(ByVal TableName As String) As Boolean
        ' A system that reports no power status (Mono has none) counts as one on mains power.
        Dim msngCurrentLevel As Single = 100
        Try
            msngCurrentLevel = SystemInformation.PowerStatus.BatteryLifePercent * 100
        Catch ex As NotImplementedException
        End Try
        ' Processing is suspended when the level is at or below the threshold and either the
        ' override is off or the battery is not charging. For example, with a threshold of 10,
        ' a level of 8, the override on and the battery charging, processing continues.
        If msngCurrentLevel <= msngBatterySuspendLevel AndAlso
           (Not mblnBatterySuspendChargeOverride Or
            (Not (SystemInformation.PowerStatus.BatteryChargeStatus And BatteryChargeStatus.Charging) = BatteryChargeStatus.Charging)) Then
            ' This block is outside the Try, so moEventLogger must already be set when the
            ' battery check trips. The status engine is optional.
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Waiting for battery...")
            moEventLogger.LogEvent(2, _
                                   "Battery at " & msngCurrentLevel.ToString("0.00") & "% - Activity suspended until battery improves", _
                                   False)
            Dim mstwBatteryTime As New Stopwatch
            'wait here until battery level increases
            mstwBatteryTime.Start()
            ' The loop polls once a second. It returns False when disabled, or on the first
            ' check after 30 seconds. The queue check below is reached only if the level rises
            ' above the threshold within that time. Once inside the loop, charging does not
            ' end the wait.
            Do Until msngCurrentLevel > msngBatterySuspendLevel
                'Suspend incremental processing if power switch is off
                System.Threading.Thread.Sleep(1000)
                If Not mblnEnabled Then Return False

                If mstwBatteryTime.ElapsedMilliseconds >= 30000 Then
                    'Write a single event every 30 seconds while battery is suspended
                    If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Suspended until Battery Improves")
                    moEventLogger.LogEvent(1, _
                                           "Battery level below " & msngBatterySuspendLevel.ToString("0.00") & _
                                           "% for more than 30 seconds..." & vbCrLf & _
                                           "UDI Processing suspended until battery life improves." & vbCrLf & _
                                           "Battery is at " & msngCurrentLevel.ToString("0.00") & _
                                           "% and must be above " & msngBatterySuspendLevel.ToString("0.00") & _
                                           "% to continue.", _
                                           False)
                    Return False
                End If
                msngCurrentLevel = SystemInformation.PowerStatus.BatteryLifePercent * 100
            Loop
            'Clean up the battery timer 
            mstwBatteryTime.Stop()
            mstwBatteryTime = Nothing
        End If

        ' Any exception in the queue wait returns False so the caller skips the batch.
        Try
            ' Verify the moFileHandler is functional
            If moFileHandler Is Nothing Then Return False

            'File all "temporary", files until level drops
            Dim mintInitialTempFileCount As Integer = moFileHandler.FullCount
            Dim mintCurrentTempFileCount As Integer = mintInitialTempFileCount
            Dim mintSleepTime As Integer = 30000
            ' The queue wait is entered only when FullCount has reached DefaultTempCountLimit.
            If mintInitialTempFileCount >= moFileHandler.DefaultTempCountLimit Then
                Dim mstwWriteTime As New Stopwatch()
                mstwWriteTime.Start()
                If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Waiting for writer queue...")
                Do While mintCurrentTempFileCount >= moFileHandler.DefaultTempCountLimit
                    ' Sleep time is 5 seconds above 300 files, otherwise 20 ms per file. For
                    ' example, 120 files sleeps for 2.4 seconds.
                    If mintCurrentTempFileCount > 300 Then
                        mintSleepTime = 5000
                    Else
                        mintSleepTime = (mintCurrentTempFileCount * 20)
                        If mintCurrentTempFileCount < 50 Then
                            mintCurrentTempFileCount = 500
                        Else
                            mintCurrentTempFileCount = 1000
                        End If
                    End If

                    System.Threading.Thread.Sleep(mintSleepTime)
                    'Suspend incremental processing if power switch is off
                    If Not mblnEnabled Then Return False

                    mintCurrentTempFileCount = moFileHandler.FullCount

                    ' Progress is always measured against the count on entry, not the previous
                    ' poll. For example, entering with 400 files and seeing 380 after 30
                    ' seconds restarts the window. Seeing 400 or more aborts the batch.
                    If mstwWriteTime.ElapsedMilliseconds >= 30000 Then
                        If mintCurrentTempFileCount >= mintInitialTempFileCount Then
                            mstwWriteTime.Stop()
                            mstwWriteTime = Nothing
                            If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Queue Full - Retry at next interval")
                            moEventLogger.LogEvent(2, _
                                            "Max Items in Temporary Folders reached and has not changed in 30 seconds..." & vbCrLf & _
                                            "Current batch aborted - will retry at next batch interval", _
                                            False)
                            Return False
                        Else
                            'Temp Full Count has decreased
                            'reset the timer
                            mstwWriteTime.Stop()
                            mstwWriteTime.Reset()
                            mstwWriteTime.Start()
                        End If
                    End If
                Loop

                If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing " & TableName & " table...")
                mstwWriteTime.Stop()
                mstwWriteTime = Nothing
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' An existing connection is reused when CheckConnection passes. Otherwise the order is
    ''' disconnect, configure, authenticate if needed, then connect. Every failure sets
    ''' mblnFailure and mstrErrorMessage and returns False. Success does not clear them.
    ''' </summary>
    Private Function DatabaseConnected() As Boolean

        If moDatabase Is Nothing Then
            mblnFailure = True
            mstrErrorMessage = "Database object is not available - Connection aborted!"
            moEventLogger.LogEvent(1, mstrErrorMessage, False)
            If moStatusEngine IsNot Nothing Then
                moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            End If
            Return False
        ElseIf moDatabase.CheckConnection Then
            'database still available
            Return True
        End If

        Try
            Try
                ' Any stale connection is dropped before the DSN is reassigned. Errors are
                ' ignored because there may be no open connection.
                moDatabase.Disconnect()
            Catch ex As Exception
                'Ignore
            End Try
            moDatabase.DSN = mstrDSN
            moDatabase.PostErrors(BelviMex.Interop.quameTo.DatabaseAccessErrorConstants.LogErrorsOnly)
            moDatabase.UserName = "IDEF"
        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Error configuring database object - Connection aborted!"
            moEventLogger.LogEvent(1, mstrErrorMessage & vbCrLf & ex.Message, False)
            If moStatusEngine IsNot Nothing Then
                moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            End If
            Return False
        End Try


        Try
            If Not (moDatabase.IsAuthenticated) Then
                ' The argument is the number of whole minutes from local midnight on
                ' 1980-01-01 to now, converted by CInt. A refusal of the credentials comes back
                ' as a False result.
                If Not CBool(moDatabase.Authenticate(CInt(DateDiff(DateInterval.Minute, DateSerial(1980, 1, 1), Now)))) Then
                    Throw New Exception("The credentials of user '" & moDatabase.UserName & "' were refused.")
                End If
            End If
        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Error authentication database - Connection aborted!"
            moEventLogger.LogEvent(1, mstrErrorMessage & vbCrLf & ex.Message, False)
            If moStatusEngine IsNot Nothing Then
                moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            End If
            Return False
        End Try

        Try
            ' When Connect returns False, the failure is logged and returned, but not reported
            ' to the status engine.
            If Not moDatabase.Connect(4096) Then
                mblnFailure = True
                mstrErrorMessage = "Unable to connect to DSN"
                moEventLogger.LogEvent(1, mstrErrorMessage & " '" & mstrDSN & "'", False)
                'Return the status to the main loop
                Return False

            End If
        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Error connection to database"
            moEventLogger.LogEvent(1, mstrErrorMessage & vbCrLf & ex.Message, False)
            If moStatusEngine IsNot Nothing Then
                moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            End If
            Return False
        End Try

        ' The success message is logged only at level 4 or higher.
        If mintLoggingLevel >= 4 Then
            moEventLogger.LogEvent(4, "Connection to DSN successfully established", False)
        End If
        Return True
    End Function


End Class
