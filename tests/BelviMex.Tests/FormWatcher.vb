Imports System.Windows.Forms

' Forms, the settings store and the event log are shared by every test, so tests run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs code that opens modal forms and hands each form to the test when it shows. The timer
''' ticks inside the modal forms' message loops.
''' </summary>
Friend Module FormWatcher
    ''' <summary>Hands the first form of the type to Inspect, then closes it.</summary>
    Friend Sub WhenShown(ByVal FormTypeName As String, ByVal Inspect As Action(Of Form), ByVal Opener As Action)
        WhenEach(New Dictionary(Of String, Action(Of Form)) From {{FormTypeName, Sub(frm)
                                                                                    Try
                                                                                        Inspect(frm)
                                                                                    Finally
                                                                                        frm.Close()
                                                                                    End Try
                                                                                End Sub}}, Opener)
    End Sub

    ''' <summary>
    ''' Hands each form named in Handlers to its handler once, when it shows; the handlers close
    ''' their forms themselves.
    ''' </summary>
    Friend Sub WhenEach(ByVal Handlers As Dictionary(Of String, Action(Of Form)), ByVal Opener As Action)
        Dim oSeen As New List(Of Form)
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     If frm.Visible AndAlso Not oSeen.Contains(frm) AndAlso Handlers.ContainsKey(frm.GetType.Name) Then
                                         oSeen.Add(frm)
                                         Handlers(frm.GetType.Name)(frm)
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Try
            Opener()
        Finally
            tmr.Stop()
            tmr.Dispose()
        End Try
    End Sub
End Module
