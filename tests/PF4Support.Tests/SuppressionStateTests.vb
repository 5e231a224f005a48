Imports BelviMex.Interop.quameTo
Imports BelviMex.ProFicient.PF4Support
Imports Xunit

''' <summary>
''' These tests exercise IDEFStateManager, which keeps owner and partner states per GUID in the
''' database, and its Signatures list of client decisions.
''' </summary>
Public Class SuppressionStateTests

    <Fact>
    Public Sub StateOfAGuidIsKeptAndReloadedByALaterConnection()
        Dim oDatabase As Database = Connect()
        Dim strGUID As String = Guid.NewGuid().ToString()
        ' GUID is set after construction here, and the states are then assigned with no save call
        ' before Disconnect, so assigning them is what stores them.
        Dim oManager As New IDEFStateManager(oDatabase)
        oManager.GUID = strGUID
        oManager.OwnerState = IDEFStateManager.States.Suppressed
        oManager.PartnerState = IDEFStateManager.States.Declined
        oDatabase.Disconnect()

        ' A later run connects to the same DSN.
        Dim oReloaded As New IDEFStateManager(strGUID, Connect(oDatabase.DSN))
        Assert.Equal(IDEFStateManager.States.Suppressed, oReloaded.OwnerState)
        Assert.Equal(IDEFStateManager.States.Declined, oReloaded.PartnerState)
        ' A GUID that was never stored reads as Unsuppressed.
        Assert.Equal(IDEFStateManager.States.Unsuppressed, New IDEFStateManager(Guid.NewGuid().ToString(), oDatabase).OwnerState)
    End Sub

    <Fact>
    Public Sub OwnerStateChangeIsRaisedAndADisabledRecordStaysSuppressed()
        Dim oDatabase As Database = Connect()
        Dim strGUID As String = Guid.NewGuid().ToString()
        Dim oManager As New IDEFStateManager(strGUID, oDatabase)
        Dim lstChanged As New List(Of String)
        ' The handler records the ID the event carries.
        AddHandler oManager.OwnerStateChanged, Sub(ID) lstChanged.Add(ID)
        oManager.OwnerState = IDEFStateManager.States.Suppressed
        ' Exactly one event was raised, and it carried the manager's GUID.
        Assert.Equal({strGUID}, lstChanged.ToArray())

        ' The record is disabled (Var1 bit 4), as the database's administrator does.
        Dim oRecord As New DbInf With {.Typ = 12000, .TypFlag = SQLFlagConstants.WhereEqual, .Str1 = strGUID, .Str1Flag = SQLFlagConstants.WhereEqual}
        Assert.True(oRecord.Find(oDatabase, 0))
        ' UpdateField marks Var1 as the column for Edit to write.
        oRecord.Var1 = 4 : oRecord.Var1Flag = SQLFlagConstants.UpdateField
        Assert.True(oRecord.Edit(oDatabase))

        Dim oDisabled As New IDEFStateManager(strGUID, oDatabase)
        Assert.Equal(IDEFStateManager.States.Suppressed, oDisabled.OwnerState)
        oDisabled.OwnerState = IDEFStateManager.States.Unsuppressed
        ' On a disabled record the assignment is ignored, and the owner state stays Suppressed.
        Assert.Equal(IDEFStateManager.States.Suppressed, oDisabled.OwnerState)
    End Sub

    <Fact>
    Public Sub SignatureListIsKeptAndDecidesWhichClientsAreAccepted()
        Dim oDatabase As Database = Connect()
        ' Signatures is bound to the database; Add changes only the list in memory until Save
        ' writes it.
        Dim oSignatures As New Signatures(oDatabase)
        oSignatures.Add(New Signature("CLIENT-A", "Line 1", Signature.ReceptionFlags.Accept))
        oSignatures.Add(New Signature("CLIENT-B", "Line 2", Signature.ReceptionFlags.Decline))
        Assert.True(oSignatures.Save())

        Dim oManager As New IDEFStateManager(Guid.NewGuid().ToString(), oDatabase)
        ' A new manager loads the two signatures that were just saved.
        Assert.Equal(2, oManager.Signatures.Count)
        ' Without required signatures every client is accepted.
        Assert.Equal(Signature.ReceptionFlags.Accept, oManager.CheckClientID("CLIENT-B"))
        oManager.SignaturesRequired = True
        ' The lookup ignores case, because "client-a" is accepted; a client that is not listed and
        ' an empty ID are both declined.
        Assert.Equal({Signature.ReceptionFlags.Accept, Signature.ReceptionFlags.Decline, Signature.ReceptionFlags.Decline, Signature.ReceptionFlags.Decline},
                     {oManager.CheckClientID("client-a"), oManager.CheckClientID("CLIENT-B"), oManager.CheckClientID("CLIENT-C"), oManager.CheckClientID("")})
        ' A declined client maps to the Declined state, while an accepted client gets the owner's
        ' current state, as the next two checks show.
        Assert.Equal(IDEFStateManager.States.Declined, oManager.CheckClientState("CLIENT-B"))
        Assert.Equal(IDEFStateManager.States.Unsuppressed, oManager.CheckClientState("CLIENT-A"))
        oManager.OwnerState = IDEFStateManager.States.Suppressed
        Assert.Equal(IDEFStateManager.States.Suppressed, oManager.CheckClientState("CLIENT-A"))

        ' A changed decision is written over the stored one.
        oSignatures.Add(New Signature("CLIENT-B", "Line 2", Signature.ReceptionFlags.Accept))
        Assert.True(oSignatures.Save())
        Dim oReloaded As New Signatures(oDatabase)
        Assert.True(oReloaded.Load())
        Assert.Equal(2, oReloaded.Count)
        Assert.Equal(Signature.ReceptionFlags.Accept, oReloaded.Item("CLIENT-B").ReceptionFlag)
    End Sub

End Class
