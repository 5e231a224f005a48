' Fills COM record objects from XML field nodes, one Parse method per record type, each taking a
' field name and the node that holds its value. Each method creates its object from a fixed CLSID
' the first time it is needed and keeps it in a class-level field. Later calls for the same record
' type therefore write into that one shared object for as long as the field stays set. The
' upper-cased field name picks which property to set. Text goes in as the node's InnerText, while
' numbers and dates go through GetNumericLong, GetNumericDouble or GetDate. Every assignment also
' sets the property's Flag to UpdateField, and names that match no case are logged as warnings and
' otherwise ignored.
Option Strict On
Option Explicit On
Option Infer Off
Imports System.Xml
Imports System.Windows.Forms

Imports System.Guid
Imports System.Activator
Imports System.Type

Imports BelviMex.Diagnostics
Imports BelviMex.Interop
Imports BelviMex.IDEF

Partial Public Class UDIToolkit : Implements IDisposable

#Region "VB6 Object Declarations"
#End Region

    ''' <summary>
    ''' Routes one field of a DescGrp record into moiiaDescGrp. DSGP and NAME are write-once: each
    ''' is taken only while the property is still 0 or empty, so the first non-zero or non-empty
    ''' value wins. The remaining fields are overwritten on every call, so for them the last node
    ''' wins.
    ''' </summary>
    Private Sub ParseDescGrp(ByVal FieldName As String, ByVal Node As XmlNode)
        ' The object is created only when the field is Nothing; later calls reuse it, so their
        ' values build up one record. GetTypeFromCLSID returns a type even for an unregistered
        ' class, so a missing registration surfaces as an exception from CreateInstance.
        ' DirectCast throws if the created object does not implement quameTo.DescGrp.
        If moiiaDescGrp Is Nothing Then
            moiiaDescGrp = DirectCast(CreateInstance(GetTypeFromCLSID(New System.Guid("01375221-8ED8-418E-928D-EC3DCFB881BC"))), quameTo.DescGrp)
        End If

        ' ToUpper makes the match case-insensitive, so "dsgp", "Dsgp" and "DSGP" all select the
        ' same branch; it uses the current culture's casing rules.
        Select Case FieldName.ToUpper()
            Case "DSGP"
                ' With DSGP nodes "12" then "15", the first call sets Dsgp to 12 and sets its
                ' flag, and the second is skipped with no log entry. A value that converts to 0
                ' leaves the guard open, so a later non-zero node can still replace it.
                If moiiaDescGrp.Dsgp = 0 Then
                    moiiaDescGrp.Dsgp = GetNumericLong(Node)
                    moiiaDescGrp.DsgpFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "NAME"
                ' The same write-once rule applies to text: an empty Name accepts the node's
                ' InnerText, and once Name has any characters, later NAME nodes are dropped
                ' silently. A node with empty InnerText leaves the guard open.
                If moiiaDescGrp.Name.Length = 0 Then
                    moiiaDescGrp.Name = Node.InnerText
                    moiiaDescGrp.NameFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            ' TEXT has no guard: nodes "a" then "b" leave Text as "b", with TextFlag set on both
            ' calls.
            Case "TEXT"
                moiiaDescGrp.Text = Node.InnerText
                moiiaDescGrp.TextFlag = quameTo.SQLFlagConstants.UpdateField
            Case "ABBR"
                moiiaDescGrp.Abbr = Node.InnerText
                moiiaDescGrp.AbbrFlag = quameTo.SQLFlagConstants.UpdateField
            Case "FCTR"
                ' FCTR is the only field of this record read through GetNumericDouble rather than
                ' GetNumericLong.
                moiiaDescGrp.Fctr = GetNumericDouble(Node)
                moiiaDescGrp.FctrFlag = quameTo.SQLFlagConstants.UpdateField
            Case "USER"
                moiiaDescGrp.User = GetNumericLong(Node)
                moiiaDescGrp.UserFlag = quameTo.SQLFlagConstants.UpdateField
            Case "DSBL"
                moiiaDescGrp.Dsbl = GetNumericLong(Node)
                moiiaDescGrp.DsblFlag = quameTo.SQLFlagConstants.UpdateField
            Case Else
                ' An unknown field name does not stop parsing. The node's full OuterXml goes into
                ' the warning so the skipped markup can be found, and nothing on the object or its
                ' flags changes.
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, _
                    "Unsupported field in XML document " & _
                    Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

    ''' <summary>
    ''' Follows the ParseDescGrp pattern for a DescDat record held in moiiaDescDat. Here DESC and
    ''' DSGP are both write-once keys alongside NAME, so each is fixed by the first non-zero value
    ''' it receives.
    ''' </summary>
    Private Sub ParseDescDat(ByVal FieldName As String, ByVal Node As XmlNode)

        ' Because the object persists between calls, the fields of one DescDat record can arrive
        ' through separate calls in any order.
        If moiiaDescDat Is Nothing Then
            moiiaDescDat = DirectCast(CreateInstance(GetTypeFromCLSID(New System.Guid("25B768FB-AEBB-4291-98ED-2678E4A4E6FA"))), quameTo.DescDat)
        End If

        Select Case FieldName.ToUpper()
            Case "DESC"
                ' DESC and DSGP are guarded separately, so having one already set does not block
                ' the other.
                If moiiaDescDat.Desc = 0 Then
                    moiiaDescDat.Desc = GetNumericLong(Node)
                    moiiaDescDat.DescFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "DSGP"
                If moiiaDescDat.Dsgp = 0 Then
                    moiiaDescDat.Dsgp = GetNumericLong(Node)
                    moiiaDescDat.DsgpFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "NAME"
                If moiiaDescDat.Name.Length = 0 Then
                    moiiaDescDat.Name = Node.InnerText
                    moiiaDescDat.NameFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "TEXT"
                moiiaDescDat.Text = Node.InnerText
                moiiaDescDat.TextFlag = quameTo.SQLFlagConstants.UpdateField
            Case "ABBR"
                moiiaDescDat.Abbr = Node.InnerText
                moiiaDescDat.AbbrFlag = quameTo.SQLFlagConstants.UpdateField
            Case "FCTR"
                moiiaDescDat.Fctr = GetNumericDouble(Node)
                moiiaDescDat.FctrFlag = quameTo.SQLFlagConstants.UpdateField
            Case "USER"
                moiiaDescDat.User = GetNumericLong(Node)
                moiiaDescDat.UserFlag = quameTo.SQLFlagConstants.UpdateField
            Case "DSBL"
                moiiaDescDat.Dsbl = GetNumericLong(Node)
                moiiaDescDat.DsblFlag = quameTo.SQLFlagConstants.UpdateField
            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, _
                    "Unsupported field in XML document " & _
                    Node.OuterXml & " - Node Ignored!", False)
        End Select


    End Sub

    ''' <summary>
    ''' Fills moiiaDefGrp. Its key field is DFGP rather than DSGP, and DFGP and NAME get the same
    ''' write-once treatment.
    ''' </summary>
    Private Sub ParseDefGrp(ByVal FieldName As String, ByVal Node As XmlNode)
        If moiiaDefGrp Is Nothing Then
            moiiaDefGrp = DirectCast(CreateInstance(GetTypeFromCLSID(New System.Guid("297E3F74-8DBE-4901-B4B3-F9005C09310B"))), quameTo.DefGrp)
        End If
        Select Case FieldName.ToUpper
            Case "DFGP"
                If moiiaDefGrp.Dfgp = 0 Then
                    moiiaDefGrp.Dfgp = GetNumericLong(Node)
                    moiiaDefGrp.DfgpFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "NAME"
                If moiiaDefGrp.Name.Length = 0 Then
                    moiiaDefGrp.Name = Node.InnerText
                    moiiaDefGrp.NameFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "TEXT"
                moiiaDefGrp.Text = Node.InnerText
                moiiaDefGrp.TextFlag = quameTo.SQLFlagConstants.UpdateField
            Case "ABBR"
                moiiaDefGrp.Abbr = Node.InnerText
                moiiaDefGrp.AbbrFlag = quameTo.SQLFlagConstants.UpdateField
            Case "FCTR"
                moiiaDefGrp.Fctr = GetNumericDouble(Node)
                moiiaDefGrp.FctrFlag = quameTo.SQLFlagConstants.UpdateField
            Case "USER"
                moiiaDefGrp.User = GetNumericLong(Node)
                moiiaDefGrp.UserFlag = quameTo.SQLFlagConstants.UpdateField
            Case "DSBL"
                moiiaDefGrp.Dsbl = GetNumericLong(Node)
                moiiaDefGrp.DsblFlag = quameTo.SQLFlagConstants.UpdateField
            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, _
                    "Unsupported field in XML document " & _
                    Node.OuterXml & " - Node Ignored!", False)

        End Select
    End Sub

    ''' <summary>
    ''' Fills moiiaTestDat, which carries more fields than the other records. TEST, TSGP and NAME
    ''' are write-once, while TYP, MTYP, UTYP and DFGP are plain Long fields that every matching
    ''' node overwrites.
    ''' </summary>
    Private Sub ParseTestDat(ByVal FieldName As String, ByVal Node As XmlNode)
        If moiiaTestDat Is Nothing Then
            moiiaTestDat = DirectCast(CreateInstance(GetTypeFromCLSID(New System.Guid("573FA86F-EF97-405A-B204-DEDCCA69DA6A"))), quameTo.TestDat)
        End If
        Select Case FieldName.ToUpper
            Case "TEST"
                ' TEST and TSGP each check only their own current value, so a TSGP node arriving
                ' before TEST is still accepted.
                If moiiaTestDat.Test = 0 Then
                    moiiaTestDat.Test = GetNumericLong(Node)
                    moiiaTestDat.TestFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "TSGP"
                If moiiaTestDat.Tsgp = 0 Then
                    moiiaTestDat.Tsgp = GetNumericLong(Node)
                    moiiaTestDat.TsgpFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "TYP"
                moiiaTestDat.Typ = GetNumericLong(Node)
                moiiaTestDat.TypFlag = quameTo.SQLFlagConstants.UpdateField
            Case "NAME"
                If moiiaTestDat.Name.Length = 0 Then
                    moiiaTestDat.Name = Node.InnerText
                    moiiaTestDat.NameFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "TEXT"
                moiiaTestDat.Text = Node.InnerText
                moiiaTestDat.TextFlag = quameTo.SQLFlagConstants.UpdateField
            Case "ABBR"
                moiiaTestDat.Abbr = Node.InnerText
                moiiaTestDat.AbbrFlag = quameTo.SQLFlagConstants.UpdateField
            Case "MTYP"
                moiiaTestDat.Mtyp = GetNumericLong(Node)
                moiiaTestDat.MtypFlag = quameTo.SQLFlagConstants.UpdateField
            Case "UTYP"
                moiiaTestDat.Utyp = GetNumericLong(Node)
                moiiaTestDat.UtypFlag = quameTo.SQLFlagConstants.UpdateField
            ' In ParseDefGrp and ParseDefDat DFGP is guarded, but here it has no zero guard, so
            ' DFGP nodes "3" then "7" leave Dfgp as 7.
            Case "DFGP"
                moiiaTestDat.Dfgp = GetNumericLong(Node)
                moiiaTestDat.DfgpFlag = quameTo.SQLFlagConstants.UpdateField
            Case "FCTR"
                moiiaTestDat.Fctr = GetNumericDouble(Node)
                moiiaTestDat.FctrFlag = quameTo.SQLFlagConstants.UpdateField
            Case "USER"
                moiiaTestDat.User = GetNumericLong(Node)
                moiiaTestDat.UserFlag = quameTo.SQLFlagConstants.UpdateField
            Case "DSBL"
                moiiaTestDat.Dsbl = GetNumericLong(Node)
                moiiaTestDat.DsblFlag = quameTo.SQLFlagConstants.UpdateField
            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, _
                    "Unsupported field in XML document " & _
                    Node.OuterXml & " - Node Ignored!", False)
        End Select

    End Sub

    ''' <summary>
    ''' Fills moiiaDefDat, with DEF, DFGP and NAME write-once. It adds a VAL field that the group
    ''' records do not have.
    ''' </summary>
    Private Sub ParseDefDat(ByVal FieldName As String, ByVal Node As XmlNode)
        If moiiaDefDat Is Nothing Then
            moiiaDefDat = DirectCast(CreateInstance(GetTypeFromCLSID(New System.Guid("CB6E88F4-3C71-4E24-82C7-863C61A8A985"))), quameTo.DefDat)
        End If
        Select Case FieldName.ToUpper
            Case "DEF"
                If moiiaDefDat.Def = 0 Then
                    moiiaDefDat.Def = GetNumericLong(Node)
                    moiiaDefDat.DefFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "DFGP"
                If moiiaDefDat.Dfgp = 0 Then
                    moiiaDefDat.Dfgp = GetNumericLong(Node)
                    moiiaDefDat.DfgpFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "NAME"
                If moiiaDefDat.Name.Length = 0 Then
                    moiiaDefDat.Name = Node.InnerText
                    moiiaDefDat.NameFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "TEXT"
                moiiaDefDat.Text = Node.InnerText
                moiiaDefDat.TextFlag = quameTo.SQLFlagConstants.UpdateField
            Case "ABBR"
                moiiaDefDat.Abbr = Node.InnerText
                moiiaDefDat.AbbrFlag = quameTo.SQLFlagConstants.UpdateField
            ' VAL is read through GetNumericDouble like FCTR, not GetNumericLong, so any
            ' fractional part GetNumericDouble returns is kept.
            Case "VAL"
                moiiaDefDat.Val = GetNumericDouble(Node)
                moiiaDefDat.ValFlag = quameTo.SQLFlagConstants.UpdateField
            Case "FCTR"
                moiiaDefDat.Fctr = GetNumericDouble(Node)
                moiiaDefDat.FctrFlag = quameTo.SQLFlagConstants.UpdateField
            Case "USER"
                moiiaDefDat.User = GetNumericLong(Node)
                moiiaDefDat.UserFlag = quameTo.SQLFlagConstants.UpdateField
            Case "DSBL"
                moiiaDefDat.Dsbl = GetNumericLong(Node)
                moiiaDefDat.DsblFlag = quameTo.SQLFlagConstants.UpdateField
            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, _
                    "Unsupported field in XML document " & _
                    Node.OuterXml & " - Node Ignored!", False)
        End Select

    End Sub

    ''' <summary>
    ''' Fills moiiaJobDat, which has three write-once numeric keys, JOB, SITE and JBGP, plus a
    ''' write-once NAME. It is the only record here with date fields.
    ''' </summary>
    Private Sub ParseJobDat(ByVal FieldName As String, ByVal Node As XmlNode)
        If moiiaJobDat Is Nothing Then
            moiiaJobDat = DirectCast(CreateInstance(GetTypeFromCLSID(New System.Guid("2A16F568-C926-4679-B798-FD9DE7FADB31"))), quameTo.JobDat)
        End If
        Select Case FieldName.ToUpper
            Case "JOB"
                If moiiaJobDat.Job = 0 Then
                    moiiaJobDat.Job = GetNumericLong(Node)
                    moiiaJobDat.JobFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "SITE"
                If moiiaJobDat.Site = 0 Then
                    moiiaJobDat.Site = GetNumericLong(Node)
                    moiiaJobDat.SiteFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "JBGP"
                If moiiaJobDat.Jbgp = 0 Then
                    moiiaJobDat.Jbgp = GetNumericLong(Node)
                    moiiaJobDat.JbgpFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "NAME"
                If moiiaJobDat.Name.Length = 0 Then
                    moiiaJobDat.Name = Node.InnerText
                    moiiaJobDat.NameFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "TEXT"
                moiiaJobDat.Text = Node.InnerText
                moiiaJobDat.TextFlag = quameTo.SQLFlagConstants.UpdateField
            Case "ABBR"
                moiiaJobDat.Abbr = Node.InnerText
                moiiaJobDat.AbbrFlag = quameTo.SQLFlagConstants.UpdateField
            Case "STTM"
                ' STTM, FNTM and HOLD are converted by GetDate and, like the other unguarded
                ' fields, are overwritten by each repeated node.
                moiiaJobDat.Sttm = GetDate(Node)
                moiiaJobDat.SttmFlag = quameTo.SQLFlagConstants.UpdateField
            Case "FNTM"
                moiiaJobDat.Fntm = GetDate(Node)
                moiiaJobDat.FntmFlag = quameTo.SQLFlagConstants.UpdateField
            Case "HOLD"
                moiiaJobDat.Hold = GetDate(Node)
                moiiaJobDat.HoldFlag = quameTo.SQLFlagConstants.UpdateField
            Case "STAT"
                ' STAT is an ordinary Long with no guard, so the last STAT node decides its value.
                moiiaJobDat.Stat = GetNumericLong(Node)
                moiiaJobDat.StatFlag = quameTo.SQLFlagConstants.UpdateField
            Case "FCTR"
                moiiaJobDat.Fctr = GetNumericDouble(Node)
                moiiaJobDat.FctrFlag = quameTo.SQLFlagConstants.UpdateField
            Case "USER"
                moiiaJobDat.User = GetNumericLong(Node)
                moiiaJobDat.UserFlag = quameTo.SQLFlagConstants.UpdateField
            Case "DSBL"
                moiiaJobDat.Dsbl = GetNumericLong(Node)
                moiiaJobDat.DsblFlag = quameTo.SQLFlagConstants.UpdateField
            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, _
                    "Unsupported field in XML document " & _
                    Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

    ''' <summary>
    ''' Fills moiiaJobDsc, the smallest record: three write-once keys, JBDS, JOB and DESC, plus USER
    ''' and DSBL. It has no NAME, TEXT, ABBR or FCTR, so a NAME node sent for this record reaches
    ''' Case Else and is logged rather than stored.
    ''' </summary>
    Private Sub ParseJobDsc(ByVal FieldName As String, ByVal Node As XmlNode)
        If moiiaJobDsc Is Nothing Then
            moiiaJobDsc = DirectCast(CreateInstance(GetTypeFromCLSID(New System.Guid("411DCE22-2D8D-496F-90A0-B52C98F9376F"))), quameTo.JobDsc)
        End If
        Select Case FieldName.ToUpper
            Case "JBDS"
                If moiiaJobDsc.Jbds = 0 Then
                    moiiaJobDsc.Jbds = GetNumericLong(Node)
                    moiiaJobDsc.JbdsFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "JOB"
                If moiiaJobDsc.Job = 0 Then
                    moiiaJobDsc.Job = GetNumericLong(Node)
                    moiiaJobDsc.JobFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "DESC"
                If moiiaJobDsc.Desc = 0 Then
                    moiiaJobDsc.Desc = GetNumericLong(Node)
                    moiiaJobDsc.DescFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "USER"
                moiiaJobDsc.User = GetNumericLong(Node)
                moiiaJobDsc.UserFlag = quameTo.SQLFlagConstants.UpdateField
            Case "DSBL"
                moiiaJobDsc.Dsbl = GetNumericLong(Node)
                moiiaJobDsc.DsblFlag = quameTo.SQLFlagConstants.UpdateField
            Case Else
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, _
                    "Unsupported field in XML document " & _
                    Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

    ''' <summary>
    ''' Fills moiiaPartDat, with PART, DIV and PTGP as write-once keys and the common NAME, TEXT,
    ''' ABBR, FCTR, USER and DSBL fields.
    ''' </summary>
    Private Sub ParsePartDat(ByVal FieldName As String, ByVal Node As XmlNode)
        If moiiaPartDat Is Nothing Then
            moiiaPartDat = DirectCast(CreateInstance(GetTypeFromCLSID(New System.Guid("945112FA-85D7-438E-8C80-3CB8F638172F"))), quameTo.PartDat)
        End If
        Select Case FieldName.ToUpper
            Case "PART"
                ' PART, DIV and PTGP are guarded independently, so a key delivered as 0 can still
                ' be filled by a later node.
                If moiiaPartDat.Part = 0 Then
                    moiiaPartDat.Part = GetNumericLong(Node)
                    moiiaPartDat.PartFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "DIV"
                If moiiaPartDat.Div = 0 Then
                    moiiaPartDat.Div = GetNumericLong(Node)
                    moiiaPartDat.DivFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "PTGP"
                If moiiaPartDat.Ptgp = 0 Then
                    moiiaPartDat.Ptgp = GetNumericLong(Node)
                    moiiaPartDat.PtgpFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "NAME"
                If moiiaPartDat.Name.Length = 0 Then
                    moiiaPartDat.Name = Node.InnerText
                    moiiaPartDat.NameFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            Case "TEXT"
                moiiaPartDat.Text = Node.InnerText
                moiiaPartDat.TextFlag = quameTo.SQLFlagConstants.UpdateField
            Case "ABBR"
                moiiaPartDat.Abbr = Node.InnerText
                moiiaPartDat.AbbrFlag = quameTo.SQLFlagConstants.UpdateField
            Case "FCTR"
                moiiaPartDat.Fctr = GetNumericDouble(Node)
                moiiaPartDat.FctrFlag = quameTo.SQLFlagConstants.UpdateField
            Case "USER"
                moiiaPartDat.User = GetNumericLong(Node)
                moiiaPartDat.UserFlag = quameTo.SQLFlagConstants.UpdateField
            Case "DSBL"
                moiiaPartDat.Dsbl = GetNumericLong(Node)
                moiiaPartDat.DsblFlag = quameTo.SQLFlagConstants.UpdateField
            Case Else
                ' The warning text is the same in every Parse method and does not name the record
                ' type. The element name inside the logged OuterXml is what shows which node was
                ' skipped.
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, _
                    "Unsupported field in XML document " & _
                    Node.OuterXml & " - Node Ignored!", False)
        End Select

    End Sub

End Class
