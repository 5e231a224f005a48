#Region "Imports"
Imports System.Xml
Imports System.Text
#End Region

Partial Public Class UDIReader

#Region "Local Variables"
#End Region

#Region "Object to XML Documents"
    '*************************************************************
    ' Create Universal Data Interface XML Document for the given
    ' NccLim record
    '*************************************************************
    Private Function CreateUDIXml(ByVal NccLim As BelviMex.Interop.quameTo.NccLim) As System.Xml.XmlNode
        ' The result is Nothing whenever a reference lookup returns False. Elements appear in the
        ' order of the calls below, so reordering them changes the document layout.
        Dim objXmlNode As System.Xml.XmlNode

        ' Create the header
        objXmlNode = GetXMLHeader("UDI", "NccLim", ResolveUserName(NccLim.User), NccLim.Crtm.ToLocalTime, NccLim.Edtm.ToLocalTime)

        ' Add the primary key if requied
        If mblnRouteByID Then AddNode(objXmlNode, "NccLim_Nccl", NccLim.Nccl)

        ' Add the PartRev name
        If Not (AddResolvedNames(objXmlNode, New BelviMex.Interop.quameTo.PartRev, NccLim.Ptrv, False)) Then Return Nothing

        ' Add the PrcsDat name
        If Not (AddResolvedNames(objXmlNode, New BelviMex.Interop.quameTo.PrcsDat, NccLim.Prcs, False)) Then Return Nothing

        ' Add the JobDat Name
        If Not (AddResolvedNames(objXmlNode, New BelviMex.Interop.quameTo.JobDat, NccLim.Job, False)) Then Return Nothing

        ' Add the PartLot name
        If Not (AddResolvedNames(objXmlNode, New BelviMex.Interop.quameTo.PartLot, NccLim.Lot, False)) Then Return Nothing

        ' Add the LimTyp name
        If Not (AddResolvedNames(objXmlNode, New BelviMex.Interop.quameTo.LimTyp, NccLim.Ltyp, False)) Then Return Nothing

        ' add all the other fields
        AddNode(objXmlNode, "NccLim_Text", NccLim.Text)                        ' alvilixSQLText    
        ' These fields are copied without lookup. The trailing comments give each field's column
        ' type.
        AddNode(objXmlNode, "NccLim_Lsc", NccLim.Lsc)                        ' alvilixSQLInteger 
        AddNode(objXmlNode, "NccLim_Mavu", NccLim.Mavu)                       ' alvilixSQLSingle  
        AddNode(objXmlNode, "NccLim_Mavup", NccLim.Mavup)                      ' alvilixSQLSingle  
        AddNode(objXmlNode, "NccLim_Mavl", NccLim.Mavl)                       ' alvilixSQLSingle  
        AddNode(objXmlNode, "NccLim_Mavlp", NccLim.Mavlp)                      ' alvilixSQLSingle  
        AddNode(objXmlNode, "NccLim_T2u", NccLim.T2u)                        ' alvilixSQLSingle  
        AddNode(objXmlNode, "NccLim_T2up", NccLim.T2up)                       ' alvilixSQLSingle  
        AddNode(objXmlNode, "NccLim_T2l", NccLim.T2l)                        ' alvilixSQLSingle  
        AddNode(objXmlNode, "NccLim_T2lp", NccLim.T2lp)                       ' alvilixSQLSingle  
        AddNode(objXmlNode, "NccLim_T1u", NccLim.T1u)                        ' alvilixSQLSingle  
        AddNode(objXmlNode, "NccLim_T1up", NccLim.T1up)                       ' alvilixSQLSingle  
        AddNode(objXmlNode, "NccLim_T1l", NccLim.T1l)                        ' alvilixSQLSingle  
        AddNode(objXmlNode, "NccLim_T1lp", NccLim.T1lp)                       ' alvilixSQLSingle  
        AddNode(objXmlNode, "NccLim_Fctr", NccLim.Fctr)                       ' alvilixSQLInteger 
        AddNode(objXmlNode, "NccLim_Eflag", NccLim.Eflag)                      ' alvilixSQLInteger 
        AddNode(objXmlNode, "NccLim_Aflag", NccLim.Aflag)                      ' alvilixSQLInteger 
        AddNode(objXmlNode, "NccLim_Dsbl", NccLim.Dsbl)                       ' alvilixSQLInteger 

        ' Try resolving the part and test names and add them
        If Not (AddResolvedNames(objXmlNode, New BelviMex.Interop.quameTo.PartDat, NccLim.Part, True)) Then Return Nothing
        ' Part and test pass Required as True, while the references above pass False. Their names
        ' are added after the plain fields, so they come last in the document.
        If Not (AddResolvedNames(objXmlNode, New BelviMex.Interop.quameTo.TestDat, NccLim.Test, True)) Then Return Nothing

        ' If everything is OK then return the node else return error
        If Not (mblnFailure) Then Return objXmlNode Else Return Nothing

    End Function

    '*************************************************************
    ' Create Universal Data Interface XML Document for the given
    ' PrcsStateDef record
    '*************************************************************
    Private Function CreateUDIXml(ByVal PrcsStateDef As BelviMex.Interop.quameTo.PrcsStateDef) As System.Xml.XmlNode
        ' Only the State key is optional. Every other field is always written, and this record
        ' type has no references to resolve.
        Dim objXmlNode As System.Xml.XmlNode

        ' Create the header
        objXmlNode = GetXMLHeader("UDI", "PrcsStateDef", ResolveUserName(PrcsStateDef.User), PrcsStateDef.Crtm.ToLocalTime, PrcsStateDef.Edtm.ToLocalTime)

        ' add all the fields
        If mblnRouteByID Then AddNode(objXmlNode, "PrcsStateDef_State", PrcsStateDef.State)
        AddNode(objXmlNode, "PrcsStateDef_Typ", PrcsStateDef.Typ)
        AddNode(objXmlNode, "PrcsStateDef_Name", PrcsStateDef.Name)
        AddNode(objXmlNode, "PrcsStateDef_Text", PrcsStateDef.Text)
        AddNode(objXmlNode, "PrcsStateDef_Abbr", PrcsStateDef.Abbr)
        AddNode(objXmlNode, "PrcsStateDef_Fctr", PrcsStateDef.Fctr)
        AddNode(objXmlNode, "PrcsStateDef_Dsbl", PrcsStateDef.Dsbl)

        ' If everything is OK then return the node else return error
        If Not (mblnFailure) Then Return objXmlNode Else Return Nothing

    End Function

    '*************************************************************
    ' Create Universal Data Interface XML Document for the given
    ' PrcsStateLog record
    '*************************************************************
    Private Function CreateUDIXml(ByVal PrcsStateLog As BelviMex.Interop.quameTo.PrcsStateLog) As System.Xml.XmlNode
        ' Required is True for the process reference here, though NccLim passes False for the same
        ' PrcsDat lookup. Keep that in mind before sharing one call between them.
        Dim objXmlNode As System.Xml.XmlNode

        ' Create the header
        objXmlNode = GetXMLHeader("UDI", "PrcsStateLog", ResolveUserName(PrcsStateLog.User), PrcsStateLog.Crtm.ToLocalTime, PrcsStateLog.Edtm.ToLocalTime)

        ' Add the primary key if requied
        If mblnRouteByID Then AddNode(objXmlNode, "PrcsStateLog_Id", PrcsStateLog.Id)

        ' Add the PartDat name
        If Not (AddResolvedNames(objXmlNode, New BelviMex.Interop.quameTo.PartDat, PrcsStateLog.Part, False)) Then Return Nothing

        ' add all the fields
        AddNode(objXmlNode, "PrcsStateLog_Time", PrcsStateLog.Time)
        ' Time and Fntm are written as stored. Only the header's Crtm and Edtm go through
        ' ToLocalTime.
        AddNode(objXmlNode, "PrcsStateLog_Fntm", PrcsStateLog.Fntm)

        ' Add the WkstInf name
        If Not (AddResolvedNames(objXmlNode, New BelviMex.Interop.quameTo.WkstInf, PrcsStateLog.Wkst, False)) Then Return Nothing

        ' Dsbl sits between the workstation and process names because element order follows call
        ' order.
        AddNode(objXmlNode, "PrcsStateLog_Dsbl", PrcsStateLog.Dsbl)

        ' Add the PrcsDat name
        If Not (AddResolvedNames(objXmlNode, New BelviMex.Interop.quameTo.PrcsDat, PrcsStateLog.Prcs, True)) Then Return Nothing

        ' Add the PrcsStateDef name
        If Not (AddResolvedNames(objXmlNode, New BelviMex.Interop.quameTo.PrcsStateDef, PrcsStateLog.State, False)) Then Return Nothing

        ' If everything is OK then return the node else return error
        If Not (mblnFailure) Then Return objXmlNode Else Return Nothing

    End Function

    '*************************************************************
    ' Create Universal Data Interface XML Document for the given
    ' DetLim record
    '*************************************************************
    Private Function CreateUDIXml(ByVal DetLim As BelviMex.Interop.quameTo.DetLim) As System.Xml.XmlNode
        ' The limit fields come before the part and test names, so a failed name lookup still
        ' leaves them in the in-process node. The caller gets Nothing in that case anyway.
        Dim objXmlNode As System.Xml.XmlNode

        ' Create the header
        objXmlNode = GetXMLHeader("UDI", "DetLim", ResolveUserName(DetLim.User), DetLim.Crtm.ToLocalTime, DetLim.Edtm.ToLocalTime)

        ' Add the primary key if requied
        If mblnRouteByID Then AddNode(objXmlNode, "DetLim_Id", DetLim.Id)

        ' These fields are written without lookup or conversion.
        AddNode(objXmlNode, "DetLim_Ldl", DetLim.Ldl)
        AddNode(objXmlNode, "DetLim_Udl", DetLim.Udl)
        AddNode(objXmlNode, "DetLim_Eflag", DetLim.Eflag)
        AddNode(objXmlNode, "DetLim_Aflag", DetLim.Aflag)
        AddNode(objXmlNode, "DetLim_Dsbl", DetLim.Dsbl)

        ' Add the PartDat name
        If Not (AddResolvedNames(objXmlNode, New BelviMex.Interop.quameTo.PartDat, DetLim.Part, True)) Then Return Nothing

        ' Add the TestDat name
        If Not (AddResolvedNames(objXmlNode, New BelviMex.Interop.quameTo.TestDat, DetLim.Test, True)) Then Return Nothing

        ' If everything is OK then return the node else return error
        If Not (mblnFailure) Then Return objXmlNode Else Return Nothing

    End Function

#End Region

#Region "Resolve ID to Name - Document Specific"

    '*************************************************************
    ' Return a login name from an employee (EmplInf) id
    '*************************************************************
    Private Function ResolveUserName(ByVal Empl As Integer) As String
        Dim EmplInf As BelviMex.Interop.quameTo.EmplInf
        Dim strName As String = ""

        ' Any exception from the lookup is swallowed, so a missing or unreadable employee never
        ' stops the document. The header then carries an empty user name.
        Try
            EmplInf = New BelviMex.Interop.quameTo.EmplInf
            EmplInf.Empl = Empl
            ' WhereEqual makes Find match on the Empl value set above.
            EmplInf.EmplFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
            If EmplInf.Find(moDatabase, 0) Then strName = EmplInf.Epid

        Catch ex As Exception
        Finally
            EmplInf = Nothing
        End Try

        ' if the name field is null then return an empty string
        Return strName

    End Function

#End Region

#Region "Resolve ID to Name - Common"
#Region "Company Reference Resolution"

    '*************************************************************
    ' This function will attempt to add a node representing a
    ' company reference (CoInf object). If the record was not
    ' found then it will set the appropriate error flags and
    ' log events.
    '*************************************************************
    Private Function AddResolvedNames(ByVal NodeToAddTo As System.Xml.XmlNode, _
                                      ByVal CoInf As BelviMex.Interop.quameTo.CoInf, _
                                      ByVal Co As Integer, _
                                      ByVal Required As Boolean) As Boolean

        ' blnFound stays True unless Find fails. It decides whether the parent chain is followed
        ' after the name node is added.
        Dim blnFound As Boolean = True
        Dim blnIsZeroKey As Boolean = False
        Dim blnConnectionOK As Boolean = True ' Prevent logging of twice if DB error occurs...

        Dim objSB As New System.Text.StringBuilder()

        Try

            ' Set the primary key and recordset flags
            CoInf.Co = Co
            CoInf.CoFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual

            ' This key text is reused in every log message below, so it is built before anything
            ' can fail.
            objSB.Append("PrimaryKey [CoInf.Co] '" & Co.ToString & "'" & vbNewLine)

            ' A zero key can be exempt from the missing-record error when the reference is not
            ' required.
            If (Co = 0) Then
                blnIsZeroKey = True
            End If

            ' Attempt to locate the record 
            If (mintLoggingLevel >= 4) Then
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                    "Finding CoInf record..." & vbNewLine & _
                    "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                    objSB.ToString & vbNewLine & _
                    "DOCUMENT(INPROCESS)" & vbNewLine & _
                    FormatXml(NodeToAddTo), False)
            End If

            ' If we didn't find the guy
            If (Not (CoInf.Find(moDatabase, 0))) Then

                blnFound = False

                ' if we did not find the company AND the
                ' zero key flag is not set OR the record is required
                ' then log an event, mark this as a failure and exit
                If (Not ((blnIsZeroKey = True)) Or (Required = True)) Then

                    ' The connection is checked only after a lookup that counts as missing. This
                    ' separates a lost connection from a genuinely absent row.
                    blnConnectionOK = moDatabase.CheckConnection(False)

                    If (Not (blnConnectionOK)) Then
                        ' Only the lost-connection and exception paths set mblnFailure. The
                        ' corrupted-record path below leaves it False.
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"

                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                            mstrErrorMessage & " - Will keep retrying" & vbNewLine & _
                            "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                            objSB.ToString & vbNewLine & _
                            "DOCUMENT(INPROCESS)" & vbNewLine & _
                            FormatXml(NodeToAddTo), False)

                        Return False
                    Else
                        ' The reference still returns False, so the caller abandons the document.
                        ' mblnFailure stays False so this case differs from a lost connection.
                        mblnFailure = False
                        mstrErrorMessage = "Corrupted Record - Skipped!"

                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                            mstrErrorMessage & vbNewLine & _
                            "Database connection is good and all primary keys present." & vbNewLine & _
                            "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                            objSB.ToString & vbNewLine & _
                            "DOCUMENT(INPROCESS)" & vbNewLine & _
                            FormatXml(NodeToAddTo), False)

                        Return False
                    End If
                End If
            End If

        Catch ex As Exception
            ' Only this path reports to the status engine. Missing-record and connection errors
            ' are logged only.
            mblnFailure = True
            mstrErrorMessage = "Failure resolving CoInf record!"

            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                mstrErrorMessage & vbNewLine & _
                "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                objSB.ToString & vbNewLine & _
                "DOCUMENT(INPROCESS)" & vbNewLine & _
                FormatXml(NodeToAddTo), False)

            If (moStatusEngine IsNot Nothing) Then
                moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            End If

            Return False
        End Try

        ' This is reached when the record was found, and also for an optional zero key after a
        ' failed Find. In the second case Name holds whatever the record object had after that
        ' Find.
        AddNode(NodeToAddTo, "CoInf_Name", CoInf.Name)

        ' The company is the top of the chain, so both outcomes return True here.
        If Not (blnFound) Then
            Return True
        End If

        Return True

    End Function

#End Region
#Region "Division Reference Resolution"

    '*************************************************************
    ' This function will attempt to add a node representing a
    ' division reference (DivInf object). If the record was not
    ' found then it will set the appropriate error flags and
    ' log events.
    '*************************************************************
    Private Function AddResolvedNames(ByVal NodeToAddTo As System.Xml.XmlNode, _
                                      ByVal DivInf As BelviMex.Interop.quameTo.DivInf, _
                                      ByVal Div As Integer, _
                                      ByVal Required As Boolean) As Boolean

        Dim blnFound As Boolean = True
        Dim blnIsZeroKey As Boolean = False
        ' This routine works the same way as the company routine. The difference is that a found
        ' division also pulls in its company.
        Dim blnConnectionOK As Boolean = True ' Prevent logging of twice if DB error occurs...

        Dim objSB As New System.Text.StringBuilder()

        Try

            ' Set the primary key and recordset flags
            DivInf.Div = Div
            DivInf.DivFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual

            ' The label names the DivInf key so the log shows which level of the chain failed.
            objSB.Append("PrimaryKey [DivInf.Div] '" & Div.ToString & "'" & vbNewLine)

            If (Div = 0) Then
                blnIsZeroKey = True
            End If

            ' Attempt to locate the record 
            If (mintLoggingLevel >= 4) Then
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                    "Finding DivInf record..." & vbNewLine & _
                    "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                    objSB.ToString & vbNewLine & _
                    "DOCUMENT(INPROCESS)" & vbNewLine & _
                    FormatXml(NodeToAddTo), False)
            End If

            ' If we didn't find the guy
            If (Not (DivInf.Find(moDatabase, 0))) Then

                blnFound = False

                ' if we did not find the division AND the
                ' zero key flag is not set OR the record is required
                ' then log an event, mark this as a failure and exit
                If (Not ((blnIsZeroKey = True)) Or (Required = True)) Then

                    blnConnectionOK = moDatabase.CheckConnection(False)
                    If (Not (blnConnectionOK)) Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"

                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                            mstrErrorMessage & " - Will keep retrying" & vbNewLine & _
                            "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                            objSB.ToString & vbNewLine & _
                            "DOCUMENT(INPROCESS)" & vbNewLine & _
                            FormatXml(NodeToAddTo), False)

                        Return False
                    Else
                        ' mblnFailure is left False so a skipped record can be told apart from a
                        ' lost connection.
                        mblnFailure = False
                        mstrErrorMessage = "Corrupted Record - Skipped!"

                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                            mstrErrorMessage & vbNewLine & _
                            "Database connection is good and all primary keys present." & vbNewLine & _
                            "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                            objSB.ToString & vbNewLine & _
                            "DOCUMENT(INPROCESS)" & vbNewLine & _
                            FormatXml(NodeToAddTo), False)

                        Return False
                    End If
                End If
            End If

        Catch ex As Exception
            ' A lookup exception is treated like a lost connection and also reported to the status
            ' engine.
            mblnFailure = True
            mstrErrorMessage = "Failure resolving DivInf record!"

            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                mstrErrorMessage & vbNewLine & _
                "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                objSB.ToString & vbNewLine & _
                "DOCUMENT(INPROCESS)" & vbNewLine & _
                FormatXml(NodeToAddTo), False)

            If (moStatusEngine IsNot Nothing) Then
                moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            End If

            Return False
        End Try

        ' The division name is written before its company, so the company element follows it.
        AddNode(NodeToAddTo, "DivInf_Name", DivInf.Name)

        ' For an optional zero division key the company is not resolved, because DivInf.Co was
        ' never loaded.
        If Not (blnFound) Then
            Return True
        End If

        ' CoInf
        If Not (AddResolvedNames(NodeToAddTo, New BelviMex.Interop.quameTo.CoInf, DivInf.Co, True)) Then
            Return False
        End If

        Return True

    End Function

#End Region
#Region "Site Reference Resolution"

    '*************************************************************
    ' This function will attempt to add a node representing a
    ' site reference (SiteInf object). If the record was not
    ' found then it will set the appropriate error flags and
    ' log events.
    '*************************************************************
    Private Function AddResolvedNames(ByVal NodeToAddTo As System.Xml.XmlNode, _
                                      ByVal SiteInf As BelviMex.Interop.quameTo.SiteInf, _
                                      ByVal Site As Integer, _
                                      ByVal Required As Boolean) As Boolean

        Dim blnFound As Boolean = True
        Dim blnIsZeroKey As Boolean = False
        ' This routine follows the same pattern and then continues the chain from site to
        ' division.
        Dim blnConnectionOK As Boolean = True ' Prevent logging of twice if DB error occurs...

        Dim objSB As New System.Text.StringBuilder()

        Try

            ' Set the primary key and recordset flags
            SiteInf.Site = Site
            SiteInf.SiteFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual

            ' The key is logged under the SiteInf label so the failing level of the chain is
            ' visible.
            objSB.Append("PrimaryKey [SiteInf.Site] '" & Site.ToString & "'" & vbNewLine)

            If (Site = 0) Then
                blnIsZeroKey = True
            End If

            ' Attempt to locate the record 
            If (mintLoggingLevel >= 4) Then
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                    "Finding SiteInf record..." & vbNewLine & _
                    "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                    objSB.ToString & vbNewLine & _
                    "DOCUMENT(INPROCESS)" & vbNewLine & _
                    FormatXml(NodeToAddTo), False)
            End If

            ' If we didn't find the guy
            If (Not (SiteInf.Find(moDatabase, 0))) Then

                blnFound = False

                ' if we did not find the site AND the
                ' zero key flag is not set OR the record is required
                ' then log an event, mark this as a failure and exit
                If (Not ((blnIsZeroKey = True)) Or (Required = True)) Then

                    blnConnectionOK = moDatabase.CheckConnection(False)
                    If (Not (blnConnectionOK)) Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"

                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                            mstrErrorMessage & " - Will keep retrying" & vbNewLine & _
                            "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                            objSB.ToString & vbNewLine & _
                            "DOCUMENT(INPROCESS)" & vbNewLine & _
                            FormatXml(NodeToAddTo), False)

                        Return False
                    Else
                        ' mblnFailure stays False on a skipped record, as in the other resolution
                        ' routines.
                        mblnFailure = False
                        mstrErrorMessage = "Corrupted Record - Skipped!"

                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                            mstrErrorMessage & vbNewLine & _
                            "Database connection is good and all primary keys present." & vbNewLine & _
                            "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                            objSB.ToString & vbNewLine & _
                            "DOCUMENT(INPROCESS)" & vbNewLine & _
                            FormatXml(NodeToAddTo), False)

                        Return False
                    End If
                End If
            End If

        Catch ex As Exception
            ' A lookup exception sets the failure flag and also reports to the status engine.
            mblnFailure = True
            mstrErrorMessage = "Failure resolving SiteInf record!"

            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                mstrErrorMessage & vbNewLine & _
                "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                objSB.ToString & vbNewLine & _
                "DOCUMENT(INPROCESS)" & vbNewLine & _
                FormatXml(NodeToAddTo), False)

            If (moStatusEngine IsNot Nothing) Then
                moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            End If

            Return False
        End Try

        ' The site name precedes the division and company names that the recursive calls append.
        AddNode(NodeToAddTo, "SiteInf_Name", SiteInf.Name)

        ' An optional zero site key stops here without looking up a division.
        If Not (blnFound) Then
            Return True
        End If

        ' DivInf
        If Not (AddResolvedNames(NodeToAddTo, New BelviMex.Interop.quameTo.DivInf, SiteInf.Div, True)) Then
            Return False
        End If

        Return True

    End Function

#End Region
#Region "Department Reference Resolution"

    '*************************************************************
    ' This function will attempt to add a node representing a
    ' department reference (DeptInf object). If the record was not
    ' found then it will set the appropriate error flags and
    ' log events.
    '*************************************************************
    Private Function AddResolvedNames(ByVal NodeToAddTo As System.Xml.XmlNode, _
                                      ByVal DeptInf As BelviMex.Interop.quameTo.DeptInf, _
                                      ByVal Dept As Integer, _
                                      ByVal Required As Boolean) As Boolean

        Dim blnFound As Boolean = True
        Dim blnIsZeroKey As Boolean = False
        ' This routine is the entry to the deepest chain: department, then site, division and
        ' company. Each level adds its name node to the same parent.
        Dim blnConnectionOK As Boolean = True ' Prevent logging of twice if DB error occurs...

        Dim objSB As New System.Text.StringBuilder()

        Try

            ' Set the primary key and recordset flags
            DeptInf.Dept = Dept
            DeptInf.DeptFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual

            ' The key is logged under the DeptInf label so the failing level of the chain is
            ' visible.
            objSB.Append("PrimaryKey [DeptInf.Dept] '" & Dept.ToString & "'" & vbNewLine)

            If (Dept = 0) Then
                blnIsZeroKey = True
            End If

            ' Attempt to locate the record 
            If (mintLoggingLevel >= 4) Then
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                    "Finding DeptInf record..." & vbNewLine & _
                    "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                    objSB.ToString & vbNewLine & _
                    "DOCUMENT(INPROCESS)" & vbNewLine & _
                    FormatXml(NodeToAddTo), False)
            End If

            ' If we didn't find the guy
            If (Not (DeptInf.Find(moDatabase, 0))) Then

                blnFound = False

                ' if we did not find the department AND the
                ' zero key flag is not set OR the record is required
                ' then log an event, mark this as a failure and exit
                If (Not ((blnIsZeroKey = True)) Or (Required = True)) Then

                    blnConnectionOK = moDatabase.CheckConnection(False)
                    If (Not (blnConnectionOK)) Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Lost"

                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                            mstrErrorMessage & " - Will keep retrying" & vbNewLine & _
                            "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                            objSB.ToString & vbNewLine & _
                            "DOCUMENT(INPROCESS)" & vbNewLine & _
                            FormatXml(NodeToAddTo), False)

                        Return False
                    Else
                        ' mblnFailure stays False here, so only the connection and exception paths
                        ' mark a failure.
                        mblnFailure = False
                        mstrErrorMessage = "Corrupted Record - Skipped!"

                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                            mstrErrorMessage & vbNewLine & _
                            "Database connection is good and all primary keys present." & vbNewLine & _
                            "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                            objSB.ToString & vbNewLine & _
                            "DOCUMENT(INPROCESS)" & vbNewLine & _
                            FormatXml(NodeToAddTo), False)

                        Return False
                    End If
                End If
            End If

        Catch ex As Exception
            ' A lookup exception sets the failure flag and also reports to the status engine.
            mblnFailure = True
            mstrErrorMessage = "Failure resolving DeptInf record!"

            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, _
                mstrErrorMessage & vbNewLine & _
                "KEYS USED TO LOCATE RECORD" & vbNewLine & _
                objSB.ToString & vbNewLine & _
                "DOCUMENT(INPROCESS)" & vbNewLine & _
                FormatXml(NodeToAddTo), False)

            If (moStatusEngine IsNot Nothing) Then
                moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            End If

            Return False
        End Try

        ' Names are appended in chain order: department, site, division, company.
        AddNode(NodeToAddTo, "DeptInf_Name", DeptInf.Name)

        ' An optional zero department key adds only this name and skips the whole parent chain.
        If Not (blnFound) Then
            Return True
        End If

        ' SiteInf
        If Not (AddResolvedNames(NodeToAddTo, New BelviMex.Interop.quameTo.SiteInf, DeptInf.Site, True)) Then
            Return False
        End If

        Return True

    End Function

#End Region
#End Region

End Class
