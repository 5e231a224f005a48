' Lets the user pick one date-and-time value, which the caller seeds and reads back through
' SyncDate after the dialog closes with OK or Cancel. Load applies the language and saved form
' settings, then copies the stored value into separate date and time pickers, and only then sets
' the initialized flag. Until that flag is set, picker change events are ignored, so filling the
' controls cannot overwrite the stored value. After that, each picker change rebuilds the value
' from the date of one picker and the time of day of the other. SetLanguage only takes effect if
' it is called before Load.
Imports BelviMex.Forms.Tools

Public Class dlgReadAllDB

    Private moLanguage As BelviMex.Globalization.Language
    ''' <summary>
    ''' Stores the selected sync date and time.
    ''' </summary>
    ''' <remarks></remarks>
    Private mdatSyncDate As Date = Now

    ''' <summary>
    ''' Set to true once the initialization has been completed.
    ''' </summary>
    ''' <remarks></remarks>
    Private mblnInitialized As Boolean 'defaults to false

    Private Sub dlgReadAllDB_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        FormHandler.FormSettingsSave(Me, False)
    End Sub

    Private Sub DialogReadAllDB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A language passed to SetLanguage before the form is shown is kept; otherwise a new one
        ' is created here.
        If moLanguage Is Nothing Then
            moLanguage = New BelviMex.Globalization.Language(True)
        End If
        FormHandler.SetLanguageAwareness(Me, moLanguage)
        FormHandler.FormSettingsLoad(Me, FormHandler.FormLoadSettings.All)

        ' Both pickers get the full value, but the date picker is later read only for its date
        ' part and the time picker only for its hours, minutes and seconds.
        SyncDatePicker.Value = mdatSyncDate
        SyncTimePicker.Value = mdatSyncDate
        GroupBox1.Text = moLanguage.Text("2866|Include Entire Database") & " (" & moLanguage.Text("1619|Start Time") & ")"
        ' Set last so the picker changes made above don't call StandardizeDateTime.
        mblnInitialized = True
    End Sub

    ''' <summary>
    ''' Used to set the language of this dialog.
    ''' </summary>
    ''' <param name="Language"></param>
    ''' <remarks></remarks>
    Public Sub SetLanguage(ByVal Language As BelviMex.Globalization.Language)
        moLanguage = Language
    End Sub

    ''' <summary>
    ''' Used to set/get the Sync Date
    ''' </summary>
    ''' <value>Date</value>
    ''' <returns>Date</returns>
    ''' <remarks></remarks>
    Public Property SyncDate() As Date
        Get
            Return mdatSyncDate
        End Get
        Set(ByVal value As Date)
            mdatSyncDate = value
            ' Before Load, only the field is stored, and Load later copies it into the pickers.
            ' After Load, the flag is cleared while the pickers are written, so their change
            ' events don't recompute the field halfway through the update, when the time picker
            ' still holds the old time.
            If mblnInitialized Then
                mblnInitialized = False
                SyncDatePicker.Value = mdatSyncDate
                SyncTimePicker.Value = mdatSyncDate
                mblnInitialized = True
            End If
        End Set
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SyncDatePicker.ValueChanged
        If Not mblnInitialized Then Exit Sub
        mdatSyncDate = StandardizeDateTime()
    End Sub

    Private Sub SyncTimePicker_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SyncTimePicker.ValueChanged
        If Not mblnInitialized Then Exit Sub
        mdatSyncDate = StandardizeDateTime()
    End Sub

    ''' <summary>
    ''' Combines the date of SyncDatePicker with the time of day of SyncTimePicker and drops
    ''' milliseconds. For example, a time picker showing 14:05:30.250 gives the chosen day at
    ''' 14:05:30.
    ''' </summary>
    Private Function StandardizeDateTime() As Date
        Dim datNewDateTime As Date
        Dim intYear, intMonth, intDay, intHour, intMinute, intSeconds As Integer
        intYear = SyncDatePicker.Value.Year
        intMonth = SyncDatePicker.Value.Month
        intDay = SyncDatePicker.Value.Day
        intHour = SyncTimePicker.Value.Hour
        intMinute = SyncTimePicker.Value.Minute
        intSeconds = SyncTimePicker.Value.Second
        ' DateSerial yields midnight of the chosen day, so adding the hours, minutes and seconds
        ' gives exactly the time picker's time of day.
        datNewDateTime = DateSerial(intYear, intMonth, intDay)
        datNewDateTime = DateAdd(DateInterval.Hour, intHour, datNewDateTime)
        datNewDateTime = DateAdd(DateInterval.Minute, intMinute, datNewDateTime)
        datNewDateTime = DateAdd(DateInterval.Second, intSeconds, datNewDateTime)
        Return datNewDateTime
    End Function

End Class
