Imports BelviMex.Diagnostics
Imports Xunit

Public Class IdentityTests
    <Fact>
    Public Sub MachineIdentityLoadsAndRoundTripsThroughItsXML()
        Dim oIdentity As New Identity
        oIdentity.Load("BelviMexTests")
        Dim strID As String = oIdentity.ID
        ' The machine name appears upper-cased as its own hyphen-separated field of the ID.
        Assert.Contains("-" & Environment.MachineName.ToUpper & "-", strID)

        Dim oCopy As New Identity
        Assert.True(oCopy.SetData(oIdentity.GetData()))
        Assert.Equal(strID, oCopy.ID)
        ' A tampered fingerprint is refused.
        Assert.False(New Identity().SetData(oIdentity.GetData().Replace("Checksum=""", "Checksum=""1")))
    End Sub

    <Fact>
    Public Sub IDWithAHyphenInTheMachineNameIsTakenBack()
        ' Processors, disks, adapters, machine name, IP, squashed ID and its checksum.
        Dim oIdentity As New Identity
        ' The squashed ID holds one character per check sum. The first is for machine name and IP
        ' together, then one follows for each hashed record.
        Dim strSquashed As String = Chr(oIdentity.CheckSum("DESKTOP-4F2K9" & "10.0.0.7"))
        For Each strRecords As String In New String() {"BFEBFBFF000906EA", "WD123", "00:11:22:33:44:55"}
            strSquashed &= Chr(oIdentity.CheckSum(oIdentity.Hash(strRecords)))
        Next
        ' The last field is the check sum of the squashed ID as two digits, so a sum of 7 is
        ' written "07".
        Dim strID As String = "BFEBFBFF000906EA-WD123-00:11:22:33:44:55-DESKTOP-4F2K9-10.0.0.7-" & strSquashed & "-" & oIdentity.CheckSum(strSquashed).ToString("00")
        ' The hyphen in the machine name adds a field when the ID is split at hyphens, and the
        ' setter must still take the whole ID back.
        oIdentity.ID = strID
        Assert.Equal(strID, oIdentity.ID)
    End Sub
End Class
