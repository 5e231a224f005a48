Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Plays a user's part in modal dialogs: runs Opener, and each time the topmost visible form is
''' of the type the next step names, hands it to that step. A timer ticks inside the dialogs'
''' own message loops.
''' </summary>
Friend Class DialogDriver
    Private ReadOnly moSteps As New Queue(Of KeyValuePair(Of String, Action(Of Form)))
    Private mexFailure As Exception

    ''' <summary>Adds a step for the next form of the type; steps run in the order added.</summary>
    Friend Function [On](ByVal FormTypeName As String, ByVal Act As Action(Of Form)) As DialogDriver
        moSteps.Enqueue(New KeyValuePair(Of String, Action(Of Form))(FormTypeName, Act))
        Return Me
    End Function

    Friend Sub Run(ByVal Opener As Action)
        Dim dtmLastStep As DateTime = DateTime.Now
        Dim Fail = Sub(ex As Exception)
                       ' The failure is kept for the test and the dialogs are closed, so the opener returns.
                       If mexFailure Is Nothing Then mexFailure = ex
                       moSteps.Clear()
                       For Each frm As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible).Reverse().ToList()
                           frm.BeginInvoke(New Action(AddressOf frm.Close))
                       Next
                   End Sub
        Dim OnThreadException As Threading.ThreadExceptionEventHandler = Sub(sender, e) Fail(e.Exception)
        Dim tmr As New Timer With {.Interval = 150}
        AddHandler tmr.Tick, Sub()
                                 If moSteps.Count = 0 Then Return
                                 Dim oTop As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible)
                                 If oTop Is Nothing OrElse oTop.GetType.Name <> moSteps.Peek.Key Then
                                     If (DateTime.Now - dtmLastStep).TotalSeconds > 20 Then Fail(New TimeoutException("No " & moSteps.Peek.Key & " came up; " & If(oTop Is Nothing, "no form", oTop.GetType.Name & " """ & oTop.Text & """") & " is on top"))
                                     Return
                                 End If
                                 Dim oStep = moSteps.Dequeue()
                                 dtmLastStep = DateTime.Now
                                 Try
                                     oStep.Value.Invoke(oTop)
                                 Catch ex As Exception
                                     Fail(ex)
                                 End Try
                             End Sub
        AddHandler Application.ThreadException, OnThreadException
        tmr.Start()
        Try
            Opener()
        Finally
            tmr.Stop()
            tmr.Dispose()
            RemoveHandler Application.ThreadException, OnThreadException
        End Try
        If mexFailure IsNot Nothing Then Throw New Exception("A dialog step failed: " & mexFailure.Message, mexFailure)
        If moSteps.Count > 0 Then Throw New Exception("The dialogs closed before the step for " & moSteps.Peek.Key)
    End Sub

    ' ---- what a user does in a form ----

    Friend Shared Function Ctl(Of T As Control)(ByVal Form As Form, ByVal Name As String) As T
        Return DirectCast(Form.Controls.Find(Name, True).Single(), T)
    End Function

    Friend Shared Sub Type(ByVal Form As Form, ByVal Name As String, ByVal Text As String)
        Ctl(Of TextBox)(Form, Name).Text = Text
    End Sub

    ''' <summary>Clicks a button after the step returns, so a dialog it opens runs its own loop.</summary>
    Friend Shared Sub Click(ByVal Form As Form, ByVal Name As String)
        Dim btn As Button = Ctl(Of Button)(Form, Name)
        Form.BeginInvoke(New Action(AddressOf btn.PerformClick))
    End Sub

    ''' <summary>Clicks a button as soon as the form's own checks enable it.</summary>
    Friend Shared Sub ClickWhenEnabled(ByVal Form As Form, ByVal Name As String)
        Dim btn As Button = Ctl(Of Button)(Form, Name)
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 If Not btn.Enabled Then Return
                                 tmr.Stop()
                                 btn.PerformClick()
                             End Sub
        tmr.Start()
    End Sub

    ''' <summary>Clicks a menu item of the form (its designer field), after the step returns.</summary>
    Friend Shared Sub Menu(ByVal Form As Form, ByVal Name As String)
        Dim oItem As ToolStripItem = DirectCast(Form.GetType.GetProperty(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Form), ToolStripItem)
        Form.BeginInvoke(New Action(AddressOf oItem.PerformClick))
    End Sub

    ''' <summary>Selects the list row with the text as its first column (only that row).</summary>
    Friend Shared Sub Pick(ByVal Form As Form, ByVal RowText As String)
        Dim lvw As ListView = Ctl(Of ListView)(Form, "lvwList")
        For Each oRow As ListViewItem In lvw.Items
            oRow.Selected = (oRow.Text = RowText)
        Next
        If lvw.SelectedItems.Count <> 1 Then Throw New Exception("No row " & RowText & " in " & String.Join(", ", Rows(Form)))
    End Sub

    Friend Shared Function Rows(ByVal Form As Form) As List(Of String)
        Return Ctl(Of ListView)(Form, "lvwList").Items.Cast(Of ListViewItem).Select(Function(r) r.Text).ToList()
    End Function
End Class
