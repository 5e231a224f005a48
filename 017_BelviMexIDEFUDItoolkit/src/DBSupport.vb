Imports BelviMex.Interop

''' <summary>
''' Checks the UDI import makes against the database before it changes a stored record.
''' </summary>
Friend Class DBSupport

    ''' <summary>
    ''' A test's type may change only while no subgroup data has been recorded for the test.
    ''' </summary>
    Friend Function AllowTestTypeChange(ByVal Database As quameTo.Database, ByVal TestDat As quameTo.TestDat) As Boolean
        Dim loSgrpTst As New quameTo.SgrpTst
        loSgrpTst.Test = TestDat.Test
        loSgrpTst.TestFlag = quameTo.SQLFlagConstants.WhereEqual
        Return Not loSgrpTst.Find(Database, 0)
    End Function

End Class
