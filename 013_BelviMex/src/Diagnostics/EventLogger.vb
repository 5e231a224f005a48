' Writes timestamped, tab-separated event records for one component to a daily log file under the
' diagnostics folder's EventLogs subfolder. LogEvent checks each event against a severity level
' read from the INI store. It flattens the message, the caller, the stack and identity details
' into a single line and appends that line to a shared in-memory buffer. A 250 ms timer, restarted
' on every append, drains the buffer to disk so that bursts are written together. A buffer over
' 16384 characters is flushed at once, as is anything left at shutdown; the timer tick also
' deletes old files about once a day, and Dispose stops the timer and flushes what remains.
Imports System.Threading
Imports BelviMex.Utility
Imports System.Text
Imports System.Reflection
Imports System.IO
Imports System.Timers

Namespace Diagnostics

Public Class EventLogger
    Implements IDisposable

#Region " TYPES "
    ''' <summary>
    ''' Lower numbers are more severe, and LogEvent compares these values as integers against the
    ''' filter level, so the numeric order carries the meaning.
    ''' </summary>
    Public Enum EventSeverity
        Failure = 1
        Caution = 2
        Warning = 3
        Information = 4
    End Enum

    ''' <summary>
    ''' Uses the same numbers as EventSeverity: a level lets through every event whose number is at
    ''' or below its own, e.g. Warning (3) passes Failure, Caution and Warning but not Information
    ''' (4).
    ''' </summary>
    Public Enum EventLogWriteFilterLevel
        Failure = 1
        Caution = 2
        Warning = 3
        Information = 4
    End Enum
#End Region
#Region " Local Structures and Classes "
    Friend Structure EventLogItem
        Dim TimeStamp As Date
        Dim Type As EventSeverity
        Dim Source As String
        Dim Category As String
        Dim EventData As String
    End Structure

#End Region
#Region " Private Variables and Settings "
    Private mstrComponentName As String
    Private mstrCategoryName As String
    Private mstrSourceName As String
    ''' <summary>
    ''' Current filter; LogEvent drops it to Failure once mdatDowngradeTime has passed.
    ''' </summary>
    Private meLogLevel As EventLogWriteFilterLevel
    ''' <summary>
    ''' Deadline after which the filter falls back to Failure; it stays at Date.MinValue until a
    ''' component name loads the configuration.
    ''' </summary>
    Private mdatDowngradeTime As Date
    ''' <summary>
    ''' Next time the timer tick purges old files; it starts at Date.MinValue, so the first tick
    ''' purges.
    ''' </summary>
    Private mdatNextPurgeTime As Date
    ''' <summary>
    ''' Pending log lines shared by callers and the timer thread; the builder itself is the lock
    ''' object for every access to it.
    ''' </summary>
    Private msbCacheData As StringBuilder
    Private moPidInfo As PIDInfo
    Private mblnTerminating As Boolean
    ''' <summary>
    ''' Size in bytes at which WriteCache moves on to the next numbered file.
    ''' </summary>
    Private mintMaxFileSize As Integer
    ''' <summary>
    ''' Only read by Shutdown, which returns early when it is Nothing.
    ''' </summary>
    Private moTimerLock As Object
    Private WithEvents mtmrLogCache As System.Timers.Timer
    Private mstrConfigurationName As String = ""
    Private mstrConfigurationType As String = ""
    Private mstrConfigurationDescription As String = ""
    Private disposedValue As Boolean

#End Region
#Region " Public Constructors "
    ''' <summary>
    ''' Leaves the component name empty and does not load the configuration, so the filter stays at
    ''' Failure until ComponentName is set.
    ''' </summary>
    Public Sub New()
        Me.Initialize()
    End Sub
    Public Sub New(ByVal ComponentName As String)
        Me.Initialize()
        Me.mstrComponentName = ComponentName
        Me.GetCurrentConfiguration()
    End Sub
    ''' <summary>
    ''' The configuration name is stored before the settings are read, but it only prefixes
    ''' messages; the settings section is chosen by ComponentName.
    ''' </summary>
    Public Sub New(ByVal ComponentName As String, ByVal ConfigurationName As String)
        Me.Initialize()
        Me.mstrComponentName = ComponentName
        Me.mstrConfigurationName = ConfigurationName
        Me.GetCurrentConfiguration()

    End Sub
#End Region
#Region " Initialization "
    ''' <summary>
    ''' Sets defaults shared by all constructors; the timer is created stopped and only starts when
    ''' AddCacheWrite first runs.
    ''' </summary>
    Private Sub Initialize()
        Me.meLogLevel = EventLogWriteFilterLevel.Failure
        Me.moTimerLock = New Object
        Me.mstrComponentName = ""
        Me.mstrCategoryName = ""
        Me.mstrSourceName = ""
        Me.msbCacheData = New StringBuilder
        Me.mtmrLogCache = New System.Timers.Timer
        Me.mtmrLogCache.Interval = 250
        Me.mtmrLogCache.Stop()
        Me.mintMaxFileSize = INI.IniFile.GetValue(Of Integer)(INI.HiveConstants.LocalMachine, _
            "Core", "MaxEventLogFileSize", 5000000)
        ' A stored 0 becomes the 5,000,000 default, and any other value under 1,000,000, negatives
        ' included, is raised to 1,000,000; e.g. 250000 is stored back as 1000000.
        If Me.mintMaxFileSize = 0 Then
            Me.mintMaxFileSize = 5000000
        End If
        If Me.mintMaxFileSize < 1000000 Then
            Me.mintMaxFileSize = 1000000
        End If
        ' Writing the value back creates the key when missing and persists the corrected size.
        INI.IniFile.SetValue(Of Integer)(INI.HiveConstants.LocalMachine, _
            "Core", "MaxEventLogFileSize", Me.mintMaxFileSize)
    End Sub

    ''' <summary>
    ''' Reads the filter level and downgrade span from the component's section, writing both back so
    ''' the keys exist with normalized values. The deadline is measured from now, so each call
    ''' restarts it; with the default 00:15:00, a level of 4 lets Information events through for
    ''' fifteen minutes only.
    ''' </summary>
    Private Sub GetCurrentConfiguration()
        Me.meLogLevel = CType(INI.IniFile.GetValue(Of Integer)(INI.HiveConstants.LocalMachine, _
            Me.mstrComponentName, "LoggingLevelFilter", 1), EventLogWriteFilterLevel)
        INI.IniFile.SetValue(Of Integer)(INI.HiveConstants.LocalMachine, _
            Me.mstrComponentName, "LoggingLevelFilter", CInt(Me.meLogLevel))
        Dim strTimeSpan As String = INI.IniFile.GetValue(Of String)(INI.HiveConstants.LocalMachine, _
            Me.mstrComponentName, "LoggingTimeoutTimeSpan", "00:15:00")
        strTimeSpan = Me.ValidateTimeSpan(strTimeSpan)
        Me.mdatDowngradeTime = Me.SetDowngradeTime(strTimeSpan)
        INI.IniFile.SetValue(Of String)(INI.HiveConstants.LocalMachine, _
            Me.mstrComponentName, "LoggingTimeoutTimeSpan", strTimeSpan)
    End Sub
#End Region
#Region " Public Properties "
    ''' <summary>
    ''' Changing the name reloads the filter level and restarts the downgrade deadline; assigning
    ''' the same value does nothing.
    ''' </summary>
    Public Property ComponentName() As String
        Get
            Return Me.mstrComponentName
        End Get
        Set(ByVal value As String)
            If Me.mstrComponentName = value Then Return
            Me.mstrComponentName = value
            Me.GetCurrentConfiguration()
        End Set
    End Property

    ''' <summary>
    ''' When non-empty, replaces the stack-derived method name in the category column.
    ''' </summary>
    Public Property Category() As String
        Get
            Return Me.mstrCategoryName
        End Get
        Set(ByVal value As String)
            If Me.mstrCategoryName = value Then Return
            Me.mstrCategoryName = value
        End Set
    End Property

    ''' <summary>
    ''' When non-empty, replaces the stack-derived class name in the source column.
    ''' </summary>
    Public Property Source() As String
        Get
            Return Me.mstrSourceName
        End Get
        Set(ByVal value As String)
            If Me.mstrSourceName = value Then Return
            Me.mstrSourceName = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing is stored as an empty string in this and the next two setters because LogEvent reads
    ''' Length on all three; a non-empty name appears as a bracketed prefix before the message.
    ''' </summary>
    Public Property ConfigurationName() As String
        Get
            Return Me.mstrConfigurationName
        End Get
        Set(ByVal value As String)
            Me.mstrConfigurationName = value
            If Me.mstrConfigurationName Is Nothing Then
                Me.mstrConfigurationName = ""
            End If
        End Set
    End Property

    ''' <summary>
    ''' When non-empty, LogEvent adds a "Type:" line after the message.
    ''' </summary>
    Public Property ConfigurationType() As String
        Get
            Return Me.mstrConfigurationType
        End Get
        Set(ByVal value As String)
            Me.mstrConfigurationType = value
            If Me.mstrConfigurationType Is Nothing Then
                Me.mstrConfigurationType = ""
            End If
        End Set
    End Property

    ''' <summary>
    ''' When non-empty, LogEvent adds a "Description:" line after the message.
    ''' </summary>
    Public Property ConfigurationDescription() As String
        Get
            Return Me.mstrConfigurationDescription
        End Get
        Set(ByVal value As String)
            Me.mstrConfigurationDescription = value
            If Me.mstrConfigurationDescription Is Nothing Then
                Me.mstrConfigurationDescription = ""
            End If
        End Set
    End Property
#End Region
#Region " Public Methods and Functions "
    ''' <summary>
    ''' This returns the path to TODAYS event log file based on the current component name,
    ''' in the EventLogs folder under the diagnostics folder
    ''' </summary>
    Public Function EventLogPath() As String
        Dim strFilename As String
        Dim strPathname As String = ""
        strFilename = ""

        FileUtilities.GetSpecialDirectory(FileUtilities.SpecialDirectoryConstant.sdc_BelviMex_Diagnostics, strPathname)
        ' A backslash is added only when missing so the subfolder is joined with exactly one
        ' separator.
        If Not strPathname.EndsWith("\") Then
            strPathname = strPathname & "\"
        End If

        strPathname = strPathname & "EventLogs\"

        ' WriteCache calls this method for every flush, so the folder is checked, and recreated if
        ' deleted, each time, and the date in the name follows the current day.
        FileUtilities.EnsureFolderExists(strPathname)

        Return strPathname & Me.GetBaseFileName()
    End Function

    Private Function GetBaseFileName() As String
        ' Only the text before the first "\" in the component name is used. The file name is
        ' "Name_yyyy-MM-dd_BelviMex_Event_Log.log" for the current local date, so a new file
        ' starts each day.
        Return Split(Me.ComponentName, "\")(0).Trim() & "_" & _
               Now.Year.ToString("0000") & "-" & _
               Now.Month.ToString("00") & "-" & _
               Now.Day.ToString("00") & "_BelviMex_Event_Log.log"
    End Function

    ''' <summary>
    ''' Only the exception message is logged, at Failure and forced past the filter; the recorded
    ''' stack is the one at this call, not the exception's.
    ''' </summary>
    Public Sub LogException(ByVal Exception As Exception)
        Me.LogEvent(EventSeverity.Failure, Exception.Message, True)
    End Sub

    ''' <summary>
    ''' Builds one record as timestamp, severity, source, category and message joined by tabs, with
    ''' the stack and identity block appended to the message, then queues it for the timer to write.
    ''' </summary>
    Public Sub LogEvent(ByVal EventType As EventSeverity, ByVal Message As String, Optional ByVal ForceWrite As Boolean = False)
        ' Once shutdown has begun, calls are dropped without any output.
        If Me.mblnTerminating Then Return

        ' Checked on every call, so after the deadline the level stays at Failure until the
        ' configuration is reloaded.
        If Me.mdatDowngradeTime <= Now Then Me.meLogLevel = EventLogWriteFilterLevel.Failure
        'If filtering does not allow this event to be logged at
        'this time, then we're done here now
        If CInt(Me.meLogLevel) < CInt(EventType) And ForceWrite = False Then Exit Sub
        ' Reaching here means the level admits the event or ForceWrite is set; e.g. with level
        ' Caution (2) a Warning (3) event returns above unless forced.
        Dim sbEntry As New StringBuilder
        If Message Is Nothing Then Message = ""

        ' The message part is built apart from the columns because only it is flattened below;
        ' with a configuration name it reads "[Name] text".
        If Me.mstrConfigurationName.Length > 0 Then
            sbEntry.Append("[" & Me.mstrConfigurationName & "] ")
        End If
        'Append the message text
        sbEntry.Append(Message)

        If Me.mstrConfigurationType.Length > 0 Then
            sbEntry.Append(vbCrLf & "Type: " & Me.mstrConfigurationType)
        End If
        If Me.mstrConfigurationDescription.Length > 0 Then
            sbEntry.Append(vbCrLf & "Description: " & Me.mstrConfigurationDescription)
        End If

        Dim sbOutputEntry As New StringBuilder
        ' Holds [class, method] of the nearest qualifying caller, used only when Source or
        ' Category is empty.
        Dim strBaseSourceInfo() As String = Me.GetDefaultSourceMethod()

        'Append the date and time
        sbOutputEntry.Append(Me.GetDate() & vbTab)
        ' Any value outside the four named severities is labelled Information.
        Select Case EventType
            Case EventSeverity.Caution
                sbOutputEntry.Append("Caution" & vbTab)
            Case EventSeverity.Failure
                sbOutputEntry.Append("Failure" & vbTab)
            Case EventSeverity.Information
                sbOutputEntry.Append("Information" & vbTab)
            Case EventSeverity.Warning
                sbOutputEntry.Append("Warning" & vbTab)
            Case Else
                sbOutputEntry.Append("Information" & vbTab)
        End Select
        If String.IsNullOrEmpty(Me.mstrSourceName) = False Then
            sbOutputEntry.Append(mstrSourceName & vbTab)
        Else
            sbOutputEntry.Append(strBaseSourceInfo(0) & vbTab)
        End If
        If String.IsNullOrEmpty(Me.mstrCategoryName) = False Then
            sbOutputEntry.Append(mstrCategoryName & vbTab)
        Else
            sbOutputEntry.Append(strBaseSourceInfo(1) & vbTab)
        End If
        ' The stack block starts with two line breaks, which end up as "~ ~" after flattening.
        sbEntry.Append(Me.GetStackTraceInfo())

        'Lets get the data into a single line
        sbEntry.Replace(vbCrLf, "~")
        ' Line breaks have already become "~"; adjacent markers from a blank line are now split,
        ' e.g. "A", CRLF, CRLF, "B" gives "A~~B" and then "A~ ~B".
        sbEntry.Replace("~~", "~ ~")
        ' Tabs inside the message become backquotes so they cannot be mistaken for the column
        ' separators.
        sbEntry.Replace(vbTab, "`")
        'Done
        sbOutputEntry.Append(sbEntry.ToString)
        sbEntry = Nothing
        ' AddCacheWrite adds the line terminator, so each record takes exactly one line in the
        ' file.
        AddCacheWrite(sbOutputEntry.ToString)
        sbOutputEntry = Nothing
    End Sub

    ''' <summary>
    ''' Formats local time as MM/dd/yyyy HH:mm:ss followed by the sub-second part in 100 ns ticks;
    ''' e.g. 14:03:07.1234567 yields "...14:03:07:1234567".
    ''' </summary>
    Private Function GetDate() As String
        Dim datTemp As Date = Now()
        Dim datFollowing As New Date(datTemp.Year, datTemp.Month, datTemp.Day, _
            datTemp.Hour, datTemp.Minute, datTemp.Second)

        ' The rebuilt date has whole seconds only, so this difference is the 0 to 9,999,999
        ' leftover ticks, padded to seven digits.
        Dim lngDifference As Long = datTemp.Ticks - datFollowing.Ticks
        Return datFollowing.Month.ToString("00") & "/" & _
               datFollowing.Day.ToString("00") & "/" & _
               datFollowing.Year.ToString("0000") & " " & _
               datFollowing.Hour.ToString("00") & ":" & _
               datFollowing.Minute.ToString("00") & ":" & _
               datFollowing.Second.ToString("00") & ":" & _
               lngDifference.ToString("0000000")
    End Function

    ''' <summary>
    ''' Appends under the buffer lock, then lets ResetCacheTimer choose between an immediate flush
    ''' and a restarted delay.
    ''' </summary>
    Private Sub AddCacheWrite(ByVal LogData As String)
        If Me.mblnTerminating Then Return

        If Not Me.msbCacheData Is Nothing Then
            SyncLock Me.msbCacheData
                Me.msbCacheData.Append(LogData & vbCrLf)
            End SyncLock
        End If
        Me.ResetCacheTimer()
    End Sub

    ''' <summary>
    ''' Each append restarts the 250 ms countdown, so a steady stream of events keeps postponing the
    ''' timed flush; the 16384-character check makes sure such a stream is still written out in
    ''' chunks.
    ''' </summary>
    Private Sub ResetCacheTimer()
        If Not Me.msbCacheData Is Nothing Then
            SyncLock Me.msbCacheData
                If Me.msbCacheData.Length > 16384 Then
                    'Don't let the size get out of hand, save what we have now
                    Me.SaveCachedData()
                    Exit Sub
                ElseIf Me.mblnTerminating Then
                    'We're in the process of terminating, so save what we have now
                    Me.SaveCachedData()
                    Exit Sub
                End If
            End SyncLock
        End If
        ' Stop, Interval and Start restart the countdown from zero rather than letting an earlier
        ' pending tick fire.
        Try
            Me.mtmrLogCache.Stop()
            Me.mtmrLogCache.Interval = 250
            Me.mtmrLogCache.Start()
        Catch ex As Exception
            'Something has gone terribly wrong!
            If Not Me.msbCacheData Is Nothing Then
                ' If restarting the timer throws, the buffer is written at once so the lines do
                ' not wait for a tick that may never come.
                SyncLock Me.msbCacheData
                    Me.SaveCachedData()
                End SyncLock
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Expects the caller to hold the lock on msbCacheData; every call site takes that lock, so the
    ''' file write happens while it is held.
    ''' </summary>
    Private Sub SaveCachedData()
        If Me.msbCacheData Is Nothing Then Return
        If Me.msbCacheData.Length = 0 Then Return
        Dim strCacheData As String = ""
        strCacheData = Me.msbCacheData.ToString
        ' The builder is cleared in place before the file write, so the write works on a captured
        ' string.
        Me.msbCacheData.Remove(0, Me.msbCacheData.Length)
        Me.WriteCache(strCacheData)

    End Sub


#End Region
#Region " Private Methods and Functions "

    ''' <summary>
    ''' This function returns the methods of our components in the call-stack,
    ''' one per line, followed by the process and thread information
    ''' </summary>
    Private Function GetStackTraceInfo() As String

        ' Returns empty text during shutdown so a late call does not rebuild process details that
        ' Shutdown released.
        If Me.mblnTerminating Then Return ""

        ' Each frame line looks like "   at Ns.Class.Method(args) ..."; trimming, dropping the
        ' first three characters and cutting at "(" leaves "Ns.Class.Method".
        Dim strTrace() As String = Split(Environment.StackTrace, vbCrLf)
        Dim strCurrentItem As String
        Dim sbTrace As StringBuilder
        Dim strStackTrace As String = String.Empty

        ' Process and identity details are fetched once and reused for the logger's lifetime.
        If Me.moPidInfo Is Nothing Then
            Dim objPID As New PID()
            Me.moPidInfo = objPID.GetCurrentPIDInfo()
        End If


        ' The entry assembly's simple name is the text before the first comma of its full name; if
        ' reading it throws, that part of the trailer is left out.
        Try
            strStackTrace = Split(Assembly.GetEntryAssembly().FullName, ",")(0)
        Catch ex As Exception

        End Try
        sbTrace = New StringBuilder
        ' sbTrace is never empty after this, so every kept frame goes on its own line.
        sbTrace.Append(vbCrLf & vbCrLf & "RECORDED BY:")
        For intCounter As Integer = 0 To UBound(strTrace)
            strCurrentItem = strTrace(intCounter)
            strTrace(intCounter) = Split(strCurrentItem.Trim().Substring(3), "(")(0)
            ' Frames of this class and of framework code are skipped, leaving the application's
            ' own callers, innermost first.
            If strTrace(intCounter).Contains("EventLogger") Then Continue For
            If Me.IsOurComponent(strTrace(intCounter)) = False Then Continue For
            If sbTrace.Length > 0 Then
                sbTrace.Append(vbCrLf)
            End If
            sbTrace.Append(strTrace(intCounter))

        Next

        If strStackTrace.Length > 0 Then

            sbTrace.Append(" ~ ~[" & strStackTrace & "]")
        End If
        sbTrace.Append(vbCrLf & "DUID:" + _
                        moPidInfo.Domain + _
                        "\" + _
                        moPidInfo.User + _
                        vbCrLf + _
                        "PPID:" + moPidInfo.Process + " [" + moPidInfo.PID.ToString + "]" + _
                        vbCrLf + _
                        "SID:" + moPidInfo.SID + _
                        vbCrLf + _
                        "~TNO:" + System.Threading.Thread.CurrentThread.ManagedThreadId.ToString + _
                        " TCTX:" + _
                        System.Threading.Thread.CurrentContext.ContextID.ToString + _
                        vbCrLf + _
                        "TID:" + _
                        System.Threading.Thread.CurrentPrincipal.Identity.Name + _
                        " AUTH:" + _
                        System.Threading.Thread.CurrentPrincipal.Identity.IsAuthenticated.ToString + _
                        " TYPE:" + _
                        System.Threading.Thread.CurrentPrincipal.Identity.AuthenticationType _
                        )

        Return sbTrace.ToString()

    End Function

    ''' <summary>
    ''' Returns a two-element array [class, method] from the nearest qualifying caller; e.g.
    ''' "BelviMex.Net.Client.Connect" yields {"Client", "Connect"}.
    ''' </summary>
    Private Function GetDefaultSourceMethod() As String()

        Dim strFullMethodName() As String = Split(Environment.StackTrace, vbCrLf)

        Dim strBaseMethodName As String = ""
        Dim strClassName As String = ""
        Dim strBaseName() As String

        For intCounter As Integer = 0 To UBound(strFullMethodName)
            strFullMethodName(intCounter) = Split(strFullMethodName(intCounter).Trim().Substring(3), "(")(0)
            If strFullMethodName(intCounter).Contains("EventLogger") Then Continue For
            If Me.IsOurComponent(strFullMethodName(intCounter)) = False Then Continue For
            ' Constructor frames are skipped here as well, because IsOurComponent accepts them
            ' when the name contains belvimex.
            If strFullMethodName(intCounter).Contains("..ctor") Then Continue For
            strBaseMethodName = strFullMethodName(intCounter)
            Exit For
        Next

        ' With no qualifying frame, the entry assembly name plus a trailing dot is split so that
        ' its last name part becomes the class; e.g. "App.Host." splits to {"App", "Host", ""} and
        ' gives "Host".
        If strBaseMethodName.Length = 0 Then
            'We did not find an BelviMex method in the call-stack

            Try

                strBaseMethodName = Split(Assembly.GetEntryAssembly.FullName, ",")(0) & "."
            Catch ex As Exception
                ' "COM Assembly" has no dot, so it takes the "." branch below and both returned
                ' parts come out empty.
                strBaseMethodName = "COM Assembly"
            End Try
            strBaseName = Split(strBaseMethodName, ".")
            If UBound(strBaseName) >= 1 Then
                strBaseMethodName = strBaseName(UBound(strBaseName) - 1)
            Else
                strBaseMethodName = "."
            End If
        Else
            strBaseName = Split(strBaseMethodName, ".")
            If UBound(strBaseName) >= 1 Then
                'A last dot was found
                strBaseMethodName = strBaseName(UBound(strBaseName) - 1) & "." & _
                    strBaseName(UBound(strBaseName))
            Else
                strBaseMethodName = "."
            End If
        End If
        'Split the parts into an array
        strBaseName = Split(strBaseMethodName, ".")
        ' Forces exactly two elements for the caller's (0) and (1) indexes; a one-part name such
        ' as "Host" gains a Nothing second element, which appends as empty text.
        ReDim Preserve strBaseName(1)

        Return strBaseName

    End Function

    ''' <summary>
    ''' Decides by substring on the lowercased name. Anything containing "belvimex" is kept, while
    ''' constructors and names containing "microsoft.", "windows.", "system." or "visualbasic." are
    ''' dropped. Every other name is kept; e.g. "System.Threading.ThreadHelper.ThreadStart" is
    ''' dropped.
    ''' </summary>
    Private Function IsOurComponent(ByVal ComponentName As String) As Boolean
        Dim strMember As String = ComponentName.Trim.ToLower
        ' Callers already strip the leading "at ", so this only matters for raw frame lines.
        If strMember.StartsWith("at ") Then strMember = strMember.Substring(3)
        If strMember.Contains("belvimex") Then
            Return True
        ElseIf strMember.Contains(".ctor") Then
            Return False
        ElseIf strMember.Contains("microsoft.") Then
            Return False
        ElseIf strMember.Contains("windows.") Then
            Return False
        ElseIf strMember.Contains("system.") Then
            Return False
        ElseIf strMember.Contains("visualbasic.") Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Normalizes to hh:mm:ss with two-digit parts; non-numeric text reads as zero, e.g. "1:5"
    ''' becomes "01:05:00" and "abc" becomes "00:00:00".
    ''' </summary>
    Private Function ValidateTimeSpan(ByVal TimeoutTimeSpan As String) As String
        Dim strParts() As String = Split(TimeoutTimeSpan, ":")
        ' Pads short input to three elements so indexes 1 and 2 exist, and drops any parts beyond
        ' three.
        ReDim Preserve strParts(2)
        Return Val(strParts(0)).ToString("00") & ":" & _
               Val(strParts(1)).ToString("00") & ":" & _
               Val(strParts(2)).ToString("00")
    End Function

    Private Function SetDowngradeTime(ByVal TimeSpan As String) As Date
        ' A zero span disables the downgrade by putting the deadline twenty years ahead.
        If TimeSpan = "00:00:00" Then
            Return DateAdd(DateInterval.Year, 20, Now)
        End If
        Dim datDowngrade As Date = Now
        Dim strParts() As String = Split(TimeSpan, ":")
        ' Hours, minutes and seconds are added one after another, so out-of-range parts still
        ' work, e.g. "00:90:00" lands 90 minutes from now.
        datDowngrade = DateAdd(DateInterval.Hour, Val(strParts(0)), datDowngrade)
        datDowngrade = DateAdd(DateInterval.Minute, Val(strParts(1)), datDowngrade)
        datDowngrade = DateAdd(DateInterval.Second, Val(strParts(2)), datDowngrade)
        Return datDowngrade
    End Function

    ''' <summary>
    ''' Runs on a thread-pool thread, repeating every 250 ms once started; the buffer is copied and
    ''' cleared under the lock and written outside it, so callers block only for the copy.
    ''' </summary>
    Private Sub mtmrLogCache_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles mtmrLogCache.Elapsed
        If Me.mblnTerminating Then Return
        ' The purge check rides on this tick, so old files are only removed after an append has
        ' started the timer.
        If Me.mdatNextPurgeTime <= Now Then
            Me.RemoveOldFiles()
        End If
        'Don't waste our time if there is nothing in the cache
        If Me.msbCacheData.Length = 0 Then Return
        ' The empty check outside the lock only skips idle ticks; copying and clearing happen
        ' together under the lock so no appended line is lost or written twice.
        Dim strCacheData As String = ""
        SyncLock Me.msbCacheData
            strCacheData = Me.msbCacheData.ToString
            Me.msbCacheData.Remove(0, Me.msbCacheData.Length)
        End SyncLock
        Me.WriteCache(strCacheData)
    End Sub

    ''' <summary>
    ''' Picks the first file in the sequence name.log, name(1).log, name(2).log, ... that is missing
    ''' or under the size limit, then appends the text while holding a named mutex.
    ''' </summary>
    Private Sub WriteCache(ByVal CacheData As String)
        Dim objFile As FileStream = Nothing
        Dim objWriter As StreamWriter = Nothing
        Dim objInfo As FileInfo
        Dim mtxLogLock As Mutex = Nothing
        Dim strBaseName As String
        Dim strFileName As String

        strFileName = Me.EventLogPath()
        ' Drops the ".log" extension so the numbered names can be built from the base.
        strBaseName = strFileName.Substring(0, strFileName.Length - 4)
        'Before information is written to the file let's check the
        'size of the file. If it has exceeded the max file size then
        'we need to set the file over and create a new target file.
        Dim lngFileSize As Long = mintMaxFileSize
        ' Starting lngFileSize at the limit makes the loop run at least once; e.g. with a
        ' 5,000,000 byte limit, a 5,200,000 byte name.log and a 3,000,000 byte name(1).log, the
        ' text goes to name(1).log.
        Dim intCounter As Integer = 0
        While lngFileSize >= mintMaxFileSize
            If intCounter = 0 Then
                strFileName = strBaseName & ".log"
                If Not IO.File.Exists(strFileName) Then
                    'No file with that name so we're done searching for the file
                    Exit While
                End If
                objInfo = New FileInfo(strFileName)
                lngFileSize = objInfo.Length
                objInfo = Nothing
                If lngFileSize < mintMaxFileSize Then
                    'Hurray we found a file that is not full
                    Exit While
                End If
            Else
                strFileName = strBaseName & "(" & intCounter.ToString() & ").log"
                If Not IO.File.Exists(strFileName) Then
                    'No file with that name so we're done searching for the file
                    Exit While
                End If
                objInfo = New FileInfo(strFileName)
                lngFileSize = objInfo.Length
                objInfo = Nothing
                If lngFileSize < mintMaxFileSize Then
                    'Hurray we found a file that is not full
                    Exit While
                End If
            End If
            intCounter += 1
            ' After name(9999).log the search stops, and that file is appended to whatever its
            ' size.
            If intCounter > 9999 Then
                'We don't want more than 4 digits in the file number
                'so let's just use this file as is
                Exit While
            End If
        End While
        Try
            ' The mutex is named by the file name without its folder, so writers in other
            ' processes using the same name wait for each other.
            objInfo = New FileInfo(strFileName)

            ' Establish a log file lock/mutex so only one thread can use the log at a time.
            mtxLogLock = New Mutex(False, objInfo.Name)
            mtxLogLock.WaitOne()
            ' Open an appending stream to the log file if the file exists.
            If IO.File.Exists(strFileName) = True Then
                Try
                    ' FileShare.ReadWrite lets other handles read or write the file while this
                    ' stream is open.
                    objFile = New FileStream(strFileName, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
                    objWriter = New StreamWriter(objFile, System.Text.Encoding.UTF8)
                Catch ex As Exception
                    ' If the file cannot be opened, this batch is dropped; the Finally block still
                    ' releases the mutex.
                    Exit Sub
                End Try
            Else
                ' Open a stream to the log file if it is new.
                Try

                    ' Create is used only when the file does not exist yet.
                    objFile = New FileStream(strFileName, FileMode.Create, FileAccess.Write, FileShare.ReadWrite)
                    objWriter = New StreamWriter(objFile, System.Text.Encoding.UTF8)
                Catch ex As Exception
                    Exit Sub
                End Try
            End If

            ' Write the cached data.
            objWriter.Write(CacheData)

            ' Close the file.
            objWriter.Close()
            objFile.Close()
        Catch ex As Exception

        Finally
            objInfo = Nothing
            Try
                ' Writer and stream may already be closed above; errors from closing again are
                ' ignored so the mutex release below still runs.
                If objWriter IsNot Nothing Then objWriter.Close()
                If objFile IsNot Nothing Then objFile.Close()
            Catch ex As Exception
            End Try
            If mtxLogLock Is Nothing = False Then
                mtxLogLock.ReleaseMutex()
                mtxLogLock.Close()
            End If
            mtxLogLock = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Runs from the timer tick and sets the next purge a day ahead before anything else, so a
    ''' failure here is not retried on every tick.
    ''' </summary>
    Private Sub RemoveOldFiles()
        Dim datDatestamp, datTemp As Date
        Dim strFolder As String = ""
        Dim intRetensionDays As Integer
        Dim tsp As TimeSpan
        Dim strFiles() As String

        Me.mdatNextPurgeTime = DateAdd(DateInterval.Day, 1, Now)
        ' Retention days come from the Registry helper; a missing value (-1) becomes 14 and is
        ' written back.
        intRetensionDays = Registry.GetValue(Of Integer)(Registry.HiveConstants.LocalMachine, _
            "EventLog", "RetainPeriod", -1)
        If intRetensionDays = -1 Then
            intRetensionDays = 14
            Registry.SetValue(Of Integer)(Registry.HiveConstants.LocalMachine, _
            "EventLog", "RetainPeriod", intRetensionDays)
        End If
        FileUtilities.GetSpecialDirectory(FileUtilities.SpecialDirectoryConstant.sdc_BelviMex_Diagnostics, strFolder)
        strFolder = strFolder & "\EventLogs\"
        Try
            ' If the folder cannot be listed, the purge is skipped until the next day.
            strFiles = Directory.GetFiles(strFolder)
        Catch ex As Exception
            Exit Sub
        End Try
        tsp = New TimeSpan(intRetensionDays, 0, 0, 0, 0)
        ' Every file in the folder, for any component, is deleted when its creation time is older
        ' than this cutoff; e.g. with 14 days, a file created 15 days ago goes.
        datTemp = DateTime.Now - tsp

        For Each strFilename As String In strFiles
            Try
                ' A file that cannot be read or deleted is skipped without stopping the loop.
                datDatestamp = IO.File.GetCreationTime(strFilename)
                If datDatestamp < datTemp Then
                    IO.File.Delete(strFilename)
                End If
            Catch ex As Exception
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Setting mblnTerminating first makes LogEvent, AddCacheWrite, GetStackTraceInfo and the timer
    ''' tick return early while the timer is released and the last buffered lines are written.
    ''' </summary>
    Private Sub Shutdown()
        Me.mblnTerminating = True
        If Me.moTimerLock Is Nothing Then Exit Sub

        If Not Me.mtmrLogCache Is Nothing Then
            Me.mtmrLogCache.Stop()
            Me.mtmrLogCache.Dispose()
            Me.mtmrLogCache = Nothing
        End If

        If Not Me.msbCacheData Is Nothing Then
            SyncLock Me.msbCacheData
                If Me.msbCacheData.Length > 0 Then
                    Me.SaveCachedData()
                End If
            End SyncLock
            ' With the reference cleared, the null checks in AddCacheWrite and ResetCacheTimer
            ' skip the buffer on any later call.
            Me.msbCacheData = Nothing
        End If
        If Not Me.moPidInfo Is Nothing Then
            Me.moPidInfo = Nothing
        End If
    End Sub

#End Region
#Region " IDisposable Support "
    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Shutdown runs only on the first call; the disposing argument is not read.
        If Not Me.disposedValue Then
            Me.Shutdown()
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
