Imports BelviMex.Diagnostics
Imports Xunit

Public Class IdentityTests
    <Fact>
    Public Sub MachineIdentityLoadsAndRoundTripsThroughItsXML()
        Dim oIdentity As New Identity
        oIdentity.Load("BelviMexTests")
        Dim strID As String = oIdentity.ID
        Assert.Contains("-" & Environment.MachineName.ToUpper & "-", strID)

        Dim oCopy As New Identity
        Assert.True(oCopy.SetData(oIdentity.GetData()))
        Assert.Equal(strID, oCopy.ID)
        ' A tampered fingerprint is refused.
        Assert.False(New Identity().SetData(oIdentity.GetData().Replace("Checksum=""", "Checksum=""1")))
    End Sub
End Class
