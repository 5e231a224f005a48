''' <summary>
''' The utility's start: sets the access rules on the shared BelviMex International folders.
''' </summary>
Module Program

    Sub Main()
        Dim oPermissions As New Permissions
        oPermissions.SetPermissions()
    End Sub

End Module
