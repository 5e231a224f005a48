' On form load, connects to a database whose DSN comes from an INI value, loads an XML file whose
' path also comes from the INI, wraps its IDEF root element in an IDEFDocument and passes it to a
' UDIToolkit that uses that connection. If connecting fails, a message box appears and nothing is
' processed.
Imports System.Xml
Imports BelviMex
Imports DORVERIODatabase = BelviMex.Interop.quameTo.Database

Public Class UnitTest

    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim Xdoc As New XmlDocument
        Dim xnode As XmlNode
        Dim DB As DORVERIODatabase
        Dim IDEF As New IDEFDocument
        Dim UDIProcessor As New UDIToolkit
        Dim Logger As Diagnostics.EventLogger

        Logger = New BelviMex.Diagnostics.EventLogger("EIS\UDIToolkit")
        DB = New DORVERIODatabase
        'open database connection to process UDI's
        With DB
            .DSN = Utility.INI.IniFile.GetValue(Of String)(Utility.INI.HiveConstants.LocalMachine, "EIS\UDIToolkit", "UnitTestDSN", "BelviMex Food Target")
            .PostErrors(Interop.quameTo.DatabaseAccessErrorConstants.LogErrorsOnly)
            .UserName = "IDEF"
            ' The argument is the count of whole minutes from the DateSerial base to now.
            .Authenticate(CInt(DateDiff(DateInterval.Minute, DateSerial(1980, 1, 1), Now)))
            If .Connect(4096, 0) = False Then
                MsgBox("Unable to connect to DSN")
                Exit Sub
            End If
        End With
        'if using a logger then create new with data source
        UDIProcessor = New UDIToolkit(Logger)

        IDEF = New IDEFDocument

        ' With no resolver, Load does not fetch external DTDs or entities.
        Xdoc.XmlResolver = Nothing
        Xdoc.Load(Utility.INI.IniFile.GetValue(Of String)(Utility.INI.HiveConstants.LocalMachine, "EIS\UDIToolkit", "UnitTestDocument", "c:\20140116T161418635254856589212736001.SpecLim.IDEF.UDI.xml"))
        ' If the root element is not named IDEF, xnode is Nothing and the next line throws.
        xnode = Xdoc.SelectSingleNode("IDEF")
        IDEF.Document = xnode.OuterXml

        'assign db connection
        UDIProcessor.Database = DB
        UDIProcessor.Enabled = True
        UDIProcessor.ProcessUDIs(IDEF)

    End Sub
End Class
