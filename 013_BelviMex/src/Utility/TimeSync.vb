' Raises a TimeElapsed event at regular calendar intervals, counted either from the moment of
' calculation or from a fixed anchor time. A System.Timers.Timer polls every 100 ms, or every
' interval in millisecond mode. On each tick the clock is compared with the stored next trigger
' time. Once that time is reached, the handler recomputes the next time and raises the event if
' Enabled is set. Changes to the schedule properties call Reset to recalculate the next time, and
' Dispose sets a shutdown flag so that a tick in progress does not restart the timer.
Imports System.Timers

Namespace Utility
Public Class TimeSync
   Implements IDisposable
   Private mdatTimeSync As DateTime
   Private mdatNextTime As DateTime
   Private meTimeUnit As TimeUnitConstants
   Private mintTimeInterval As Integer
   Private mblnTimeSyncEnabled As Boolean
   Private mblnEnabled As Boolean
   Private WithEvents mtmrTimeBase As System.Timers.Timer
   ''' <summary>
   ''' Countdown used only in millisecond mode: it is set to the interval when the next time is
   ''' computed, then reduced by the timer interval on each due tick. In other units it stays at
   ''' zero, so the first due tick fires.
   ''' </summary>
   Private mintMilliseconds As Integer
   Private mblnShuttingDown As Boolean

   Public Enum TimeUnitConstants
      Milliseconds
      Seconds
      Minutes
      Hours
      Days
      Weeks
      Months
      Quarters
      Years
   End Enum

   Public Sub New()
      mdatTimeSync = Now
      mdatNextTime = DateAdd(DateInterval.Minute, 1, mdatTimeSync)
      meTimeUnit = TimeUnitConstants.Minutes
      mintTimeInterval = 1
      mblnTimeSyncEnabled = False
      mblnEnabled = False
      mtmrTimeBase = New System.Timers.Timer()

      ' Polling runs from construction whether or not Enabled is set; Enabled only decides whether
      ' the event is raised.
      mtmrTimeBase.Interval = 100
      mtmrTimeBase.Start()
   End Sub

   Public Event TimeElapsed(ByVal sender As Object, ByVal e As EventArgs)

   Public Property Enabled() As Boolean
      Get
         Return mblnEnabled
      End Get
      Set(ByVal Value As Boolean)
         ' Recalculates only on a real change, so assigning the same value keeps the pending
         ' trigger time.
         If mblnEnabled <> Value Then
            mblnEnabled = Value
            Reset()
         End If
      End Set
   End Property

   Public ReadOnly Property NextTime() As DateTime
      Get
         Return mdatNextTime
      End Get
   End Property

   ''' <summary>
   ''' Anchor that trigger times are aligned to while TimeSyncEnabled is True.
   ''' </summary>
   Public Property TimeSync() As DateTime
      Get
         Return mdatTimeSync
      End Get
      Set(ByVal Value As DateTime)
         mdatTimeSync = Value
         Reset()
      End Set
   End Property

   Public Property TimeUnit() As TimeUnitConstants
      Get
         Return meTimeUnit
      End Get
      Set(ByVal Value As TimeUnitConstants)
         meTimeUnit = Value
         Call SetTimeBaseInterval()
         Reset()
      End Set
   End Property

   Public Property TimeInterval() As Integer
      Get
         Return mintTimeInterval
      End Get
      Set(ByVal Value As Integer)
         mintTimeInterval = Value
         Call SetTimeBaseInterval()
         Reset()
      End Set
   End Property

   Public Property TimeSyncEnabled() As Boolean
      Get
         Return mblnTimeSyncEnabled
      End Get
      Set(ByVal Value As Boolean)
         mblnTimeSyncEnabled = Value
         Reset()
      End Set
   End Property

   Public Sub Reset()
      CalculateNextEventTriggerTime()
   End Sub

   Public Sub Dispose() Implements IDisposable.Dispose
      mblnShuttingDown = True
      mtmrTimeBase.Stop()
      mtmrTimeBase.Dispose()
   End Sub

   Private Sub SetTimeBaseInterval()
      Try
         ' A non-positive interval or any unit other than milliseconds falls back to 100 ms
         ' polling. An exception from setting Interval is swallowed, leaving the previous interval
         ' in place.
         If mintTimeInterval > 0 Then
            If meTimeUnit = TimeUnitConstants.Milliseconds Then
               mtmrTimeBase.Interval = mintTimeInterval
            Else
               mtmrTimeBase.Interval = 100
            End If
         Else
            mtmrTimeBase.Interval = 100
         End If

      Catch ex As Exception
         ' no action required
      End Try
   End Sub

   Private Sub CalculateNextEventTriggerTime()
      Dim datNewCurrentTime As Date
      Dim dblTimeInterval As Double
      Dim enuDateIntervalUnit As DateInterval
      Dim intWeeks As Integer = 1

      Dim intTimeUnit As Integer


      datNewCurrentTime = mdatTimeSync

      ' Without sync, counting starts now, so the next trigger lands one interval from the call.
      If Not mblnTimeSyncEnabled Then
         datNewCurrentTime = Now
      End If

      Select Case meTimeUnit
         Case TimeUnitConstants.Years
            enuDateIntervalUnit = DateInterval.Year
         Case TimeUnitConstants.Quarters
            enuDateIntervalUnit = DateInterval.Quarter
         Case TimeUnitConstants.Months
            enuDateIntervalUnit = DateInterval.Month
         Case TimeUnitConstants.Weeks
            enuDateIntervalUnit = DateInterval.Day
            ' Weeks are stepped in days, seven per week.
            intWeeks = 7
         Case TimeUnitConstants.Days
            enuDateIntervalUnit = DateInterval.Day
         Case TimeUnitConstants.Hours
            enuDateIntervalUnit = DateInterval.Hour
         Case TimeUnitConstants.Minutes
            enuDateIntervalUnit = DateInterval.Minute
         Case TimeUnitConstants.Seconds
            enuDateIntervalUnit = DateInterval.Second
         Case TimeUnitConstants.Milliseconds
            ' Sets the next time to now and leaves firing to the tick countdown in
            ' mintMilliseconds.
            datNewCurrentTime = Now

            mintMilliseconds = mintTimeInterval
            mdatNextTime = datNewCurrentTime
            Exit Sub
      End Select

      ' Jumps close to now in one step. For example, with minutes, interval 5, anchor 10:00 and
      ' now 10:23, the calculation is 23/5 - 5 = -0.4, which CInt turns into 0, so the candidate
      ' is 10:05.
      dblTimeInterval = DateDiff(enuDateIntervalUnit, datNewCurrentTime, Now) / intWeeks
      intTimeUnit = CInt(dblTimeInterval / mintTimeInterval - mintTimeInterval * intWeeks)
      datNewCurrentTime = DateAdd(enuDateIntervalUnit, (intTimeUnit * (mintTimeInterval * intWeeks)) + (mintTimeInterval * intWeeks), datNewCurrentTime)

      ' Steps forward one interval at a time until strictly past now; the example continues 10:10,
      ' 10:15, 10:20 and stops at 10:25.
      Do While datNewCurrentTime <= Now
         datNewCurrentTime = DateAdd(enuDateIntervalUnit, mintTimeInterval * intWeeks, datNewCurrentTime)
      Loop

      mdatNextTime = datNewCurrentTime
   End Sub

   Private Sub mtmrTimeBase_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles mtmrTimeBase.Elapsed
      If Date.Now >= mdatNextTime Then
         mintMilliseconds -= CInt(mtmrTimeBase.Interval)

         If mintMilliseconds <= 0 Then
            ' Stops ticks during recalculation and event raising, because Timers.Timer can raise
            ' Elapsed again on another thread-pool thread before this handler returns.
            mtmrTimeBase.Enabled = False
            mintMilliseconds = 0

            CalculateNextEventTriggerTime()

            If mblnEnabled Then
               RaiseEvent TimeElapsed(Me, New EventArgs())
            End If

            ' Restarts polling unless Dispose ran meanwhile.
            mtmrTimeBase.Enabled = Not mblnShuttingDown
         End If
      End If
   End Sub
End Class
End Namespace
