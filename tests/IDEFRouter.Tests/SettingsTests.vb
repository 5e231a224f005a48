Imports System.IO
Imports BelviMex.IDEF
Imports Xunit

''' <summary>The reader's last-edit times must survive a reload and a new instance.</summary>
Public Class SettingsTests

    ''' <summary>
    ''' The checks below run in order: a default on first read, a write seen by a second instance,
    ''' then the reader's cached value until Reload.
    ''' </summary>
    <Fact>
    Public Sub ValuesPersistAcrossInstancesAndReload()
        ' A name unique to this run gives the test its own settings file, so no value left by an
        ' earlier run can be read on the first lookup.
        Dim lstrName As String = "IDEFRouterTests_" & Guid.NewGuid().ToString("N")
        Try
            Dim loReader As New Settings(lstrName)
            loReader.GetValue(Of DateTime)("LastEditTime_CoInf")
            ' The key has not been written to the new file yet, so the read just made reports its
            ' value as new.
            Assert.True(loReader.NewValue)
            loReader.SetValue("LastEditTime_CoInf", New DateTime(2024, 5, 6, 7, 8, 9))

            ' As ResetUDIDates does: another instance writes, the reader reloads.
            Using loReset As New Settings(lstrName)
                ' A second instance finds the value the first one wrote, so SetValue reaches the
                ' file and not only the writer's memory.
                Assert.Equal(New DateTime(2024, 5, 6, 7, 8, 9), loReset.GetValue(Of DateTime)("LastEditTime_CoInf"))
                Assert.False(loReset.NewValue)
                loReset.SetValue("LastEditTime_CoInf", New DateTime(1960, 12, 31, 23, 59, 59))
            End Using
            ' The reader still returns its earlier value after the other instance's write; it sees
            ' the change only after Reload.
            Assert.Equal(New DateTime(2024, 5, 6, 7, 8, 9), loReader.GetValue(Of DateTime)("LastEditTime_CoInf"))
            loReader.Reload()
            Assert.Equal(New DateTime(1960, 12, 31, 23, 59, 59), loReader.GetValue(Of DateTime)("LastEditTime_CoInf"))
        Finally
            ' The Finally deletes the run's file from the folder the test expects under
            ' CommonApplicationData, even when an assertion has failed.
            File.Delete(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), _
                                     "BelviMex International", "IDEF", "Settings", lstrName & ".xml"))
        End Try
    End Sub

End Class
