Imports BelviMex.Interop
Imports BelviMex.ProFicient.PF4Support
Imports BelviMex.Utility.INI
Imports Xunit

''' <summary>The suppression state and signature check the writer and its reader exchange.</summary>
Public Class StateExchangeTests

    ''' <summary>
    ''' This is a minimal UDI company document, and both tests hand the same text to the reader.
    ''' </summary>
    Private Const CompanyDocument As String = "<IDEF Version=""1.0"" Type=""UDI"" SubType=""CoInf""><CoInf_Name>Acme</CoInf_Name></IDEF>"

    <Fact>
    Public Sub ASuppressedWriterReturnsTheDocumentAndTellsTheReader()
        Using loHost As New RouterHost
            ' The state is stored on Central under the writer's GUID before wiring, so the writer
            ' finds itself suppressed from its first pass.
            Dim loWriterState As New IDEFStateManager(loHost.WriterConfiguration.GUID, RouterHost.Connect("Central"))
            loWriterState.OwnerState = IDEFStateManager.States.Suppressed
            loHost.Wire()
            Assert.True(loHost.Reader.CreateIDEFDocument(CompanyDocument, "CoInf", "UDI"))
            ' UntilEmpty is False because the document is expected to stay; waiting for an empty
            ' store would run the full minute.
            loHost.Run(3, False)

            Assert.Equal(1, loHost.Reader.Count)
            Assert.True(loHost.Reader.IsSleeping)
            Dim loReaderState As New IDEFStateManager(loHost.ReaderConfiguration.GUID, RouterHost.Connect("Plant"))
            ' The reader's state on Plant holds the writer's suppression as its partner state,
            ' which shows the writer passed it on.
            Assert.Equal(IDEFStateManager.States.Suppressed, loReaderState.PartnerState)
        End Using
    End Sub

    <Fact>
    Public Sub AWriterRequiringSignaturesTakesOnlyTheDocumentsOfAcceptedReaders()
        ' The writer's database interval is shortened so a signature change is seen within the
        ' three-second runs. It is deleted in Finally so later tests read the default.
        IniFile.SetValue(Of Integer)(HiveConstants.LocalMachine, "EIS\Engines\PFWriter", "DatabaseInterval", 500)
        Try
            Using loHost As New RouterHost
                Dim loSignatures As New Signatures(RouterHost.Connect("Central"))
                ' Another reader is accepted, so signatures exist but none matches this reader's
                ' ClientID.
                loSignatures.Add(New Signature("{OTHER-READER}", "Other reader", Signature.ReceptionFlags.Accept))
                Assert.True(loSignatures.Save())
                loHost.WriterConfiguration.RequireSignatures = True
                loHost.Wire()
                Assert.True(loHost.Reader.CreateIDEFDocument(CompanyDocument, "CoInf", "UDI"))
                loHost.Run(3, False)
                Assert.Equal(1, loHost.Reader.Count)

                ' Accepting this reader's ClientID is the only change before the second run, so
                ' the document going through is due to it.
                loSignatures.Add(New Signature(loHost.ReaderConfiguration.ClientID, "This reader", Signature.ReceptionFlags.Accept))
                Assert.True(loSignatures.Save())
                ' With the default UntilEmpty, Run waits until the writer has taken the document.
                loHost.Run(3)
                Assert.Equal(0, loHost.Reader.Count)
                Dim loFound As New quameTo.CoInf
                loFound.Name = "Acme"
                loFound.NameFlag = quameTo.SQLFlagConstants.WhereEqual
                Assert.True(loFound.Find(RouterHost.Connect("Central"), 0))
            End Using
        Finally
            IniFile.DeleteValue(HiveConstants.LocalMachine, "EIS\Engines\PFWriter", "DatabaseInterval")
        End Try
    End Sub

End Class
