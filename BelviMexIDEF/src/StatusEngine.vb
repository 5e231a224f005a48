''' <summary>
''' Records the status an engine reports: enabled, suppression state, the current message, the
''' next processing time, suspension, and the documents taken, saved and failed. ToString gives
''' the status in one line.
''' </summary>
Public Class StatusEngine

    ''' <summary>
    ''' Printed by name through ToString's {0}, so a renamed member changes the status line.
    ''' </summary>
    Public Enum RouterType As Integer
        Reader
        WriteRouter
    End Enum

    ''' <summary>
    ''' These states are separate from StateRecord.States. The field starts at Enabled, the zero
    ''' value, until SetSuppressionState is called, and ToString prints the name.
    ''' </summary>
    Public Enum SuppressionStates As Integer
        Enabled
        Ready
        Suppressed
        Declined
        ReaderDeclined
    End Enum

    ''' <summary>
    ''' Every setter and ToString take this lock, so the one-line status never mixes values from a
    ''' half-finished update made on another thread.
    ''' </summary>
    Private ReadOnly moLock As New Object
    Private ReadOnly mstrConfigurationName As String
    Private ReadOnly meRouterType As RouterType
    Private mblnEnabled As Boolean
    Private meSuppressionState As SuppressionStates
    Private mstrStatusMessage As String = ""
    Private mstrLastError As String = ""
    Private mdatNextProcessTime As DateTime
    Private mintRetrieved As Integer
    Private mintSaved As Integer
    Private mintErrors As Integer

    Public Sub New(ByVal Configuration As IIDEFRouterConfig, ByVal Type As RouterType)
        ' With no configuration the name stays Nothing, which String.Format prints as empty,
        ' giving '' in ToString.
        If Configuration IsNot Nothing Then mstrConfigurationName = Configuration.ConfigurationName
        meRouterType = Type
    End Sub

    Public Sub SetEnabled(ByVal Enabled As Boolean)
        SyncLock moLock
            mblnEnabled = Enabled
        End SyncLock
    End Sub

    Public Sub SetSuppressionState(ByVal State As SuppressionStates)
        SyncLock moLock
            meSuppressionState = State
        End SyncLock
    End Sub

    Public Sub SetStatusMessage(ByVal Message As String)
        SyncLock moLock
            mstrStatusMessage = Message
        End SyncLock
    End Sub

    Public Sub SetNextProcessTime(ByVal NextProcessTime As DateTime)
        SyncLock moLock
            mdatNextProcessTime = NextProcessTime
        End SyncLock
    End Sub

    ''' <summary>
    ''' There is no separate suspended flag: this overwrites the current message, and the next
    ''' SetStatusMessage replaces it.
    ''' </summary>
    Public Sub SetSuspend(ByVal Message As String)
        SyncLock moLock
            mstrStatusMessage = "Suspended: " & Message
        End SyncLock
    End Sub

    ''' <summary>A document was taken (or is being stored).</summary>
    Public Sub SetDocumentRetrieved()
        SyncLock moLock
            mintRetrieved += 1
        End SyncLock
    End Sub

    Public Sub SetDocumentSaved()
        SyncLock moLock
            mintSaved += 1
        End SyncLock
    End Sub

    ''' <summary>DocumentFailed: a document was lost to the error (counted); else only the message.</summary>
    Public Sub SetDocumentError(ByVal Message As String, Optional ByVal DocumentFailed As Boolean = False)
        SyncLock moLock
            ' The message is kept as the last error even when the document is not counted. No
            ' other member clears it.
            mstrLastError = Message
            If DocumentFailed Then mintErrors += 1
        End SyncLock
    End Sub

    Public Overrides Function ToString() As String
        SyncLock moLock
            ' {9:u} prints the next run time in the sortable yyyy-MM-dd HH:mm:ssZ pattern without
            ' converting it to UTC. Before SetNextProcessTime is called it shows
            ' DateTime.MinValue.
            Return String.Format("{0} '{1}': {2}, {3}; {4}; documents taken {5}, saved {6}, failed {7}; last error: {8}; next run {9:u}", _
                                 meRouterType, mstrConfigurationName, If(mblnEnabled, "enabled", "disabled"), _
                                 meSuppressionState, mstrStatusMessage, mintRetrieved, mintSaved, mintErrors, _
                                 mstrLastError, mdatNextProcessTime)
        End SyncLock
    End Function

End Class
