' Fills a set of record objects, one XML field at a time, and keeps each record in its own class
' field (moiiaAreaInf, moiiaPrcsUnt, moiiaJobGrp and so on) between calls. Each Parse method takes
' a field name and its XmlNode. It creates its record on first use and matches the upper-cased
' name. It then converts the node with GetNumericLong, GetNumericDouble or InnerText, stores the
' value, and sets the matching Flag member to SQLFlagConstants.UpdateField. Key members and Name
' are written only while still zero or empty, so the first usable value sticks. The other members
' take the last value seen. Unknown names are logged as warnings and skipped.
Imports System
Imports System.Xml
Imports BelviMex.Interop
Imports BelviMex.Interop.quameTo
Imports BelviMex.Diagnostics

Partial Public Class UDIToolkit
	Implements IDisposable


    ''' <summary>
    ''' Copies one field into the AreaInf record: FieldName picks the member and Node supplies the
    ''' value. Because moiiaAreaInf survives between calls, a run of calls with different names
    ''' builds up one record.
    ''' </summary>
    Private Sub ParseAreaInf(ByVal FieldName As String, ByVal Node As XmlNode)

        Dim ActualName As String

        ' The record is created before the name is checked, so even an unsupported field name
        ' leaves a new, empty AreaInf in moiiaAreaInf.
        If moiiaAreaInf Is Nothing Then

            moiiaAreaInf = New quameTo.AreaInf

        End If

        ' Upper-casing makes the match case-insensitive: "area", "Area" and "AREA" all reach the
        ' AREA branch.
        ActualName = FieldName.ToUpper

        Select Case ActualName

            Case "AREA"

                ' Area is taken only while it is still 0. Given AREA 17 and then AREA 42, the
                ' record keeps 17 and the second value is dropped without any log. If the first
                ' value parsed to 0, the next one replaces it.
                If moiiaAreaInf.Area = 0 Then

                    moiiaAreaInf.Area = GetNumericLong(Node)
                    ' The flag is set only alongside an accepted value, so a dropped duplicate
                    ' leaves the flag exactly as the first value left it.
                    moiiaAreaInf.AreaFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "DEPT"

                If moiiaAreaInf.Dept = 0 Then

                    moiiaAreaInf.Dept = GetNumericLong(Node)
                    moiiaAreaInf.DeptFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "NAME"

                ' Name follows the same first-wins rule, tested by length instead of zero: any
                ' non-empty text locks it, while an empty element leaves it open for a later NAME.
                If moiiaAreaInf.Name.Length = 0 Then

                    moiiaAreaInf.Name = Node.InnerText
                    moiiaAreaInf.NameFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            ' TEXT, ABBR, FCTR, USER and DSBL are unguarded. A repeated element overwrites the
            ' earlier value, so the last occurrence wins, and its flag is set again.
            Case "TEXT"

                moiiaAreaInf.Text = Node.InnerText
                moiiaAreaInf.TextFlag = quameTo.SQLFlagConstants.UpdateField

            Case "ABBR"

                moiiaAreaInf.Abbr = Node.InnerText
                moiiaAreaInf.AbbrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "FCTR"

                ' Fctr is the only member read through GetNumericDouble; every other numeric
                ' member in these methods goes through GetNumericLong.
                moiiaAreaInf.Fctr = GetNumericDouble(Node)
                moiiaAreaInf.FctrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "USER"

                moiiaAreaInf.User = GetNumericLong(Node)
                moiiaAreaInf.UserFlag = quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"

                moiiaAreaInf.Dsbl = GetNumericLong(Node)
                moiiaAreaInf.DsblFlag = quameTo.SQLFlagConstants.UpdateField

            Case Else

                ' Unmatched names are logged at Warning severity with the node's full markup and
                ' otherwise ignored, so parsing carries on with the next field.
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " _
                    & Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

    ''' <summary>
    ''' Same scheme for the PrcsUnt record in moiiaPrcsUnt, but with two guarded numeric members,
    ''' PRUT and AREA, each locked on its own.
    ''' </summary>
    Private Sub ParsePrcsUnt(ByVal FieldName As String, ByVal Node As XmlNode)

        Dim ActualName As String

        ' The record is reused across calls, so its members accumulate until moiiaPrcsUnt is
        ' replaced elsewhere.
        If moiiaPrcsUnt Is Nothing Then

            moiiaPrcsUnt = New quameTo.PrcsUnt

        End If

        ActualName = FieldName.ToUpper

        Select Case ActualName

            Case "PRUT"

                ' PRUT and AREA are guarded separately. PRUT 5 then AREA 3 sets both, and a later
                ' PRUT 9 is ignored because Prut is already 5.
                If moiiaPrcsUnt.Prut = 0 Then

                    moiiaPrcsUnt.Prut = GetNumericLong(Node)
                    moiiaPrcsUnt.PrutFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "AREA"

                ' This Area belongs to the PrcsUnt record only; it never touches
                ' moiiaAreaInf.Area, because each Parse method writes solely to its own class
                ' field.
                If moiiaPrcsUnt.Area = 0 Then

                    moiiaPrcsUnt.Area = GetNumericLong(Node)
                    moiiaPrcsUnt.AreaFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "NAME"

                If moiiaPrcsUnt.Name.Length = 0 Then

                    moiiaPrcsUnt.Name = Node.InnerText
                    moiiaPrcsUnt.NameFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "TEXT"

                moiiaPrcsUnt.Text = Node.InnerText
                moiiaPrcsUnt.TextFlag = quameTo.SQLFlagConstants.UpdateField

            Case "ABBR"

                moiiaPrcsUnt.Abbr = Node.InnerText
                moiiaPrcsUnt.AbbrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "FCTR"

                moiiaPrcsUnt.Fctr = GetNumericDouble(Node)
                moiiaPrcsUnt.FctrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "USER"

                moiiaPrcsUnt.User = GetNumericLong(Node)
                moiiaPrcsUnt.UserFlag = quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"

                moiiaPrcsUnt.Dsbl = GetNumericLong(Node)
                moiiaPrcsUnt.DsblFlag = quameTo.SQLFlagConstants.UpdateField

            Case Else

                ' As in every method here, the warning carries Node.OuterXml rather than
                ' FieldName, so the log shows the element as it appeared in the document.
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " _
                    & Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

    ''' <summary>
    ''' Builds the UnitTyp record in moiiaUnitTyp. UTYP is its only guarded numeric member, so an
    ''' AREA field, accepted by the two methods above, falls to the warning branch here.
    ''' </summary>
    Private Sub ParseUnitTyp(ByVal FieldName As String, ByVal Node As XmlNode)

        Dim ActualName As String

        If moiiaUnitTyp Is Nothing Then

            moiiaUnitTyp = New quameTo.UnitTyp

        End If

        ' Matching works on the upper-cased copy; FieldName itself is left unchanged.
        ActualName = FieldName.ToUpper

        Select Case ActualName

            Case "UTYP"

                ' Utyp is written once it is non-zero. A first UTYP that parses to 0 leaves it
                ' open, so a later UTYP 4 is still stored.
                If moiiaUnitTyp.Utyp = 0 Then

                    moiiaUnitTyp.Utyp = GetNumericLong(Node)
                    moiiaUnitTyp.UtypFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "NAME"

                If moiiaUnitTyp.Name.Length = 0 Then

                    moiiaUnitTyp.Name = Node.InnerText
                    moiiaUnitTyp.NameFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "TEXT"

                moiiaUnitTyp.Text = Node.InnerText
                moiiaUnitTyp.TextFlag = quameTo.SQLFlagConstants.UpdateField

            Case "ABBR"

                moiiaUnitTyp.Abbr = Node.InnerText
                moiiaUnitTyp.AbbrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "FCTR"

                ' Fctr is unguarded, so a second FCTR replaces the first value instead of being
                ' ignored.
                moiiaUnitTyp.Fctr = GetNumericDouble(Node)
                moiiaUnitTyp.FctrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "USER"

                moiiaUnitTyp.User = GetNumericLong(Node)
                moiiaUnitTyp.UserFlag = quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"

                moiiaUnitTyp.Dsbl = GetNumericLong(Node)
                moiiaUnitTyp.DsblFlag = quameTo.SQLFlagConstants.UpdateField

            Case Else

                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " _
                    & Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

    ''' <summary>
    ''' Builds the TestGrp record in moiiaTestGrp. TSGP is its guarded numeric member; NAME is
    ''' guarded by length as in the other methods.
    ''' </summary>
    Private Sub ParseTestGrp(ByVal FieldName As String, ByVal Node As XmlNode)

        Dim ActualName As String

        If moiiaTestGrp Is Nothing Then

            moiiaTestGrp = New quameTo.TestGrp

        End If

        ActualName = FieldName.ToUpper

        Select Case ActualName

            Case "TSGP"

                ' With TSGP 12 followed by TSGP 12 again, the duplicate is skipped quietly, and
                ' TsgpFlag stays as the first assignment set it.
                If moiiaTestGrp.Tsgp = 0 Then

                    moiiaTestGrp.Tsgp = GetNumericLong(Node)
                    moiiaTestGrp.TsgpFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "NAME"

                If moiiaTestGrp.Name.Length = 0 Then

                    moiiaTestGrp.Name = Node.InnerText
                    moiiaTestGrp.NameFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "TEXT"

                ' Every TEXT element rewrites Text, so of several TEXT elements only the last one
                ' remains.
                moiiaTestGrp.Text = Node.InnerText
                moiiaTestGrp.TextFlag = quameTo.SQLFlagConstants.UpdateField

            Case "ABBR"

                moiiaTestGrp.Abbr = Node.InnerText
                moiiaTestGrp.AbbrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "FCTR"

                moiiaTestGrp.Fctr = GetNumericDouble(Node)
                moiiaTestGrp.FctrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "USER"

                moiiaTestGrp.User = GetNumericLong(Node)
                moiiaTestGrp.UserFlag = quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"

                moiiaTestGrp.Dsbl = GetNumericLong(Node)
                moiiaTestGrp.DsblFlag = quameTo.SQLFlagConstants.UpdateField

            Case Else

                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " _
                    & Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

    ''' <summary>
    ''' Builds the ShftGrp record in moiiaShftGrp. Its guarded numeric member is SHGP.
    ''' </summary>
    Private Sub ParseShftGrp(ByVal FieldName As String, ByVal Node As XmlNode)

        Dim ActualName As String

        ' Each record type has its own Nothing check, so parsing one kind of record never creates
        ' another kind.
        If moiiaShftGrp Is Nothing Then

            moiiaShftGrp = New quameTo.ShftGrp

        End If

        ActualName = FieldName.ToUpper

        Select Case ActualName

            Case "SHGP"

                ' Once Shgp holds a non-zero number, no later SHGP in the same record can change
                ' it through this method.
                If moiiaShftGrp.Shgp = 0 Then

                    moiiaShftGrp.Shgp = GetNumericLong(Node)
                    moiiaShftGrp.ShgpFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "NAME"

                If moiiaShftGrp.Name.Length = 0 Then

                    moiiaShftGrp.Name = Node.InnerText
                    moiiaShftGrp.NameFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "TEXT"

                moiiaShftGrp.Text = Node.InnerText
                moiiaShftGrp.TextFlag = quameTo.SQLFlagConstants.UpdateField

            Case "ABBR"

                moiiaShftGrp.Abbr = Node.InnerText
                moiiaShftGrp.AbbrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "FCTR"

                moiiaShftGrp.Fctr = GetNumericDouble(Node)
                moiiaShftGrp.FctrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "USER"

                moiiaShftGrp.User = GetNumericLong(Node)
                moiiaShftGrp.UserFlag = quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"

                moiiaShftGrp.Dsbl = GetNumericLong(Node)
                moiiaShftGrp.DsblFlag = quameTo.SQLFlagConstants.UpdateField

            Case Else

                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " _
                    & Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

    ''' <summary>
    ''' Builds the ShftDat record in moiiaShftDat. Like ParsePrcsUnt, it guards two numeric members,
    ''' here SHFT and SHGP.
    ''' </summary>
    Private Sub ParseShftDat(ByVal FieldName As String, ByVal Node As XmlNode)

        Dim ActualName As String

        If moiiaShftDat Is Nothing Then

            moiiaShftDat = New quameTo.ShftDat

        End If

        ActualName = FieldName.ToUpper

        Select Case ActualName

            Case "SHFT"

                ' Shft and Shgp lock independently. SHGP 2 arriving before any SHFT is stored, and
                ' SHFT can still be set afterwards.
                If moiiaShftDat.Shft = 0 Then

                    moiiaShftDat.Shft = GetNumericLong(Node)
                    moiiaShftDat.ShftFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "SHGP"

                If moiiaShftDat.Shgp = 0 Then

                    ' This SHGP lands in the ShftDat record; moiiaShftGrp.Shgp is not read or
                    ' changed here.
                    moiiaShftDat.Shgp = GetNumericLong(Node)
                    moiiaShftDat.ShgpFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "NAME"

                If moiiaShftDat.Name.Length = 0 Then

                    moiiaShftDat.Name = Node.InnerText
                    moiiaShftDat.NameFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "TEXT"

                moiiaShftDat.Text = Node.InnerText
                moiiaShftDat.TextFlag = quameTo.SQLFlagConstants.UpdateField

            Case "ABBR"

                moiiaShftDat.Abbr = Node.InnerText
                moiiaShftDat.AbbrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "FCTR"

                moiiaShftDat.Fctr = GetNumericDouble(Node)
                moiiaShftDat.FctrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "USER"

                moiiaShftDat.User = GetNumericLong(Node)
                moiiaShftDat.UserFlag = quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"

                moiiaShftDat.Dsbl = GetNumericLong(Node)
                moiiaShftDat.DsblFlag = quameTo.SQLFlagConstants.UpdateField

            Case Else

                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " _
                    & Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

    ''' <summary>
    ''' Builds the PrcsGrp record in moiiaPrcsGrp. PRGP is its single guarded numeric member.
    ''' </summary>
    Private Sub ParsePrcsGrp(ByVal FieldName As String, ByVal Node As XmlNode)

        Dim ActualName As String

        If moiiaPrcsGrp Is Nothing Then

            moiiaPrcsGrp = New quameTo.PrcsGrp

        End If

        ActualName = FieldName.ToUpper

        Select Case ActualName

            Case "PRGP"

                ' The zero test doubles as the "not yet set" marker, so a genuine value of 0
                ' cannot be told apart from an unset Prgp.
                If moiiaPrcsGrp.Prgp = 0 Then

                    moiiaPrcsGrp.Prgp = GetNumericLong(Node)
                    moiiaPrcsGrp.PrgpFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "NAME"

                If moiiaPrcsGrp.Name.Length = 0 Then

                    moiiaPrcsGrp.Name = Node.InnerText
                    moiiaPrcsGrp.NameFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "TEXT"

                moiiaPrcsGrp.Text = Node.InnerText
                moiiaPrcsGrp.TextFlag = quameTo.SQLFlagConstants.UpdateField

            Case "ABBR"

                moiiaPrcsGrp.Abbr = Node.InnerText
                moiiaPrcsGrp.AbbrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "FCTR"

                moiiaPrcsGrp.Fctr = GetNumericDouble(Node)
                moiiaPrcsGrp.FctrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "USER"

                moiiaPrcsGrp.User = GetNumericLong(Node)
                moiiaPrcsGrp.UserFlag = quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"

                ' DSBL is read as a whole number and, being unguarded, the latest value replaces
                ' any earlier one.
                moiiaPrcsGrp.Dsbl = GetNumericLong(Node)
                moiiaPrcsGrp.DsblFlag = quameTo.SQLFlagConstants.UpdateField

            Case Else

                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " _
                    & Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

    ''' <summary>
    ''' Builds the PartGrp record in moiiaPartGrp. PTGP is its guarded numeric member.
    ''' </summary>
    Private Sub ParsePartGrp(ByVal FieldName As String, ByVal Node As XmlNode)

        Dim ActualName As String

        If moiiaPartGrp Is Nothing Then

            moiiaPartGrp = New quameTo.PartGrp

        End If

        ActualName = FieldName.ToUpper

        Select Case ActualName

            Case "PTGP"

                ' Ptgp is kept from the first non-zero PTGP. Later PTGP elements are ignored, and
                ' no warning is written for them.
                If moiiaPartGrp.Ptgp = 0 Then

                    moiiaPartGrp.Ptgp = GetNumericLong(Node)
                    moiiaPartGrp.PtgpFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "NAME"

                If moiiaPartGrp.Name.Length = 0 Then

                    ' InnerText joins all text under the node, so a NAME element with child
                    ' elements is stored as their joined text.
                    moiiaPartGrp.Name = Node.InnerText
                    moiiaPartGrp.NameFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "TEXT"

                moiiaPartGrp.Text = Node.InnerText
                moiiaPartGrp.TextFlag = quameTo.SQLFlagConstants.UpdateField

            Case "ABBR"

                moiiaPartGrp.Abbr = Node.InnerText
                moiiaPartGrp.AbbrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "FCTR"

                moiiaPartGrp.Fctr = GetNumericDouble(Node)
                moiiaPartGrp.FctrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "USER"

                moiiaPartGrp.User = GetNumericLong(Node)
                moiiaPartGrp.UserFlag = quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"

                moiiaPartGrp.Dsbl = GetNumericLong(Node)
                moiiaPartGrp.DsblFlag = quameTo.SQLFlagConstants.UpdateField

            Case Else

                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " _
    & Node.OuterXml & " - Node Ignored!", False)


        End Select

    End Sub

    ''' <summary>
    ''' Builds the MeasTyp record in moiiaMeasTyp. MTYP is its guarded numeric member.
    ''' </summary>
    Private Sub ParseMeasTyp(ByVal FieldName As String, ByVal Node As XmlNode)

        Dim ActualName As String

        If moiiaMeasTyp Is Nothing Then

            moiiaMeasTyp = New quameTo.MeasTyp

        End If

        ActualName = FieldName.ToUpper

        Select Case ActualName

            Case "MTYP"

                If moiiaMeasTyp.Mtyp = 0 Then

                    ' With MTYP 7 first, Mtyp becomes 7 and MtypFlag becomes UpdateField; any
                    ' later MTYP leaves both untouched.
                    moiiaMeasTyp.Mtyp = GetNumericLong(Node)
                    moiiaMeasTyp.MtypFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "NAME"

                If moiiaMeasTyp.Name.Length = 0 Then

                    moiiaMeasTyp.Name = Node.InnerText
                    moiiaMeasTyp.NameFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "TEXT"

                moiiaMeasTyp.Text = Node.InnerText
                moiiaMeasTyp.TextFlag = quameTo.SQLFlagConstants.UpdateField

            Case "ABBR"

                moiiaMeasTyp.Abbr = Node.InnerText
                moiiaMeasTyp.AbbrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "FCTR"

                moiiaMeasTyp.Fctr = GetNumericDouble(Node)
                moiiaMeasTyp.FctrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "USER"

                ' USER is unguarded here as in every method, so each USER element overwrites User
                ' and sets UserFlag again.
                moiiaMeasTyp.User = GetNumericLong(Node)
                moiiaMeasTyp.UserFlag = quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"

                moiiaMeasTyp.Dsbl = GetNumericLong(Node)
                moiiaMeasTyp.DsblFlag = quameTo.SQLFlagConstants.UpdateField

            Case Else

                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " _
    & Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

    ''' <summary>
    ''' Builds the JobGrp record in moiiaJobGrp. JBGP is its guarded numeric member.
    ''' </summary>
    Private Sub ParseJobGrp(ByVal FieldName As String, ByVal Node As XmlNode)

        Dim ActualName As String

        If moiiaJobGrp Is Nothing Then

            moiiaJobGrp = New quameTo.JobGrp

        End If

        ActualName = FieldName.ToUpper

        Select Case ActualName

            Case "JBGP"

                If moiiaJobGrp.Jbgp = 0 Then

                    ' Jbgp is accepted only while 0, so the first non-zero JBGP fixes the record's
                    ' key for the rest of the parse.
                    moiiaJobGrp.Jbgp = GetNumericLong(Node)
                    moiiaJobGrp.JbgpFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "NAME"

                If moiiaJobGrp.Name.Length = 0 Then

                    moiiaJobGrp.Name = Node.InnerText
                    moiiaJobGrp.NameFlag = quameTo.SQLFlagConstants.UpdateField

                End If

            Case "TEXT"

                moiiaJobGrp.Text = Node.InnerText
                moiiaJobGrp.TextFlag = quameTo.SQLFlagConstants.UpdateField

            Case "ABBR"

                moiiaJobGrp.Abbr = Node.InnerText
                moiiaJobGrp.AbbrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "FCTR"

                moiiaJobGrp.Fctr = GetNumericDouble(Node)
                moiiaJobGrp.FctrFlag = quameTo.SQLFlagConstants.UpdateField

            Case "USER"

                moiiaJobGrp.User = GetNumericLong(Node)
                moiiaJobGrp.UserFlag = quameTo.SQLFlagConstants.UpdateField

            Case "DSBL"

                moiiaJobGrp.Dsbl = GetNumericLong(Node)
                moiiaJobGrp.DsblFlag = quameTo.SQLFlagConstants.UpdateField

            Case Else

                ' Unknown names do not stop parsing: the node is logged and skipped, and
                ' moiiaJobGrp keeps every value set so far.
                moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Unsupported field in XML document " _
    & Node.OuterXml & " - Node Ignored!", False)

        End Select

    End Sub

End Class
