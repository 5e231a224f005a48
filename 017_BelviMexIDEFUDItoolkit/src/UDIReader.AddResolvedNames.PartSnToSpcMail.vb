' Resolves numeric keys in an in-process XML document into readable values by looking up one
' database record per key and appending that record's fields to the given node. Each
' AddResolvedNames overload loads one record type by its single key through Find on the shared
' database object and adds fields with AddNode. It then calls the overloads for the records that
' the loaded row points to, always with Required set to True, so one call can walk a chain such as
' control limit to part, process and test. All overloads report problems through the shared
' failure flag, error message and event logger, and return False to stop the chain.
Option Strict Off
Option Explicit On

Imports System.Xml
Imports BelviMex.Generics
Imports BelviMex.Diagnostics

Imports BelviMex.Interop.quameTo

Partial Public Class UDIReader

#Region "Class Declarations"

#End Region

#Region "Methods"

#Region "SpcData"

    ''' <summary>
    ''' Resolves a PartSn record by its Sn key, adds its name, then resolves its part. Returns True
    ''' when the record was found and the part lookup succeeded, or when the key is zero and
    ''' Required is False. Returns False on a lost connection, on a miss under a nonzero or required
    ''' key, or on an exception. Example: Sn 0 with Required False and no match skips the connection
    ''' check, still adds PartSn_Name, and returns True without looking up the part.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, _
                                      ByVal PartSn As PartSn, _
                                      ByVal Sn As Integer, _
                                      ByVal Required As Boolean) As Boolean

        ' blnSuccess only records whether Find matched; it decides whether the nested lookups run,
        ' not what the method returns.
        Dim blnSuccess As Boolean = True
        Dim blnPrimaryKeyNull As Boolean = False
        Dim blnConnected As Boolean = True
        Dim strTableKeys As New System.Text.StringBuilder

        Try
            With PartSn
                .Sn = Sn
                ' Marks Sn as the column Find filters on, with an equality match.
                .SnFlag = SQLFlagConstants.WhereEqual
                ' The key text is built before Find so every log entry below, including the one in
                ' the exception path, can show which key was tried.
                strTableKeys.Append("PrimaryKey [PartSn.Sn] '" & Sn.ToString() & "'" & vbCrLf)

                ' Comparing an Integer with Nothing compares it with 0, so a key of 0 is treated
                ' as an absent key.
                If Sn = Nothing Then
                    blnPrimaryKeyNull = True
                End If

                ' At level 4 and above a trace entry is written holding the whole formatted node;
                ' FormatXml is only called for it when that level is on.
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding PartSn record..." _
                           & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() _
                           & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
                End If

                ' A False result means no row matched the key on the filtered column.
                If .Find(moDatabase) = False Then
                    blnSuccess = False
                    ' A miss counts as an error only when the key was nonzero or the caller
                    ' required the record. A zero key on an optional lookup falls through to the
                    ' name step with blnSuccess False.
                    If ((blnPrimaryKeyNull = False) Or (Required = True)) Then
                        ' The connection is checked only after a miss, to tell a dropped database
                        ' apart from a row that does not exist.
                        blnConnected = moDatabase.CheckConnection()
                        If blnConnected = False Then
                            ' mblnFailure is True here and in the exception path but False for a
                            ' corrupted record, so code reading it afterwards can tell a
                            ' connection loss from a skipped record.
                            mblnFailure = True
                            mstrErrorMessage = "Database Connection Lost"
                            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & " - Will keep retrying" & vbCrLf & _
                                                   "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() & vbCrLf & _
                                                   "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
                            Return False
                        Else
                            ' The connection works, so the miss is logged as a bad record; the
                            ' method still returns False, which also stops any enclosing lookup
                            ' chain.
                            mblnFailure = False
                            mstrErrorMessage = "Corrupted Record - Skipped!"
                            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & _
                                                   "Database connection is good and all primary keys present." & vbCrLf & _
                                                   "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() & vbCrLf & _
                                                   "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
                            Return False
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            ' Any exception from setting the key, logging or Find lands here. Unlike the miss
            ' paths, this path also flags the document through the status engine when one is set.
            mblnFailure = True
            mstrErrorMessage = "Failure resolving PartSn record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, _
                                   mstrErrorMessage & vbCrLf & _
                                   "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() _
                                   & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            Return False
        End Try

        ' AddNode sits outside the Try, so an exception it throws is not caught by this method.
        ' After an allowed miss, the name written is whatever Name holds once Find has failed.
        AddNode(NodeToAddTo, "PartSn_Name", PartSn.Name)
        ' After an allowed miss the method reports success but skips the part lookup, since no
        ' loaded Part value exists to follow.
        If blnSuccess = False Then Return True

        ' The part is required here, so a Part value of 0 or a missing PartDat row makes this
        ' whole call return False.
        If Not Me.AddResolvedNames(NodeToAddTo, New PartDat, PartSn.Part, True) Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Resolves a CacGrp record by its Cagp key and adds CacGrp_Name. It has no further lookups, so
    ''' once past the Try block it returns True whether or not the record was found.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, _
                                      ByVal CacGrp As CacGrp, _
                                      ByVal Cagp As Integer, _
                                      ByVal Required As Boolean) As Boolean

        Dim blnSuccess As Boolean = True
        Dim blnPrimaryKeyNull As Boolean = False
        Dim blnConnected As Boolean = True
        Dim strTableKeys As New System.Text.StringBuilder

        Try
            With CacGrp
                .Cagp = Cagp
                .CagpFlag = SQLFlagConstants.WhereEqual
                strTableKeys.Append("PrimaryKey [CacGrp.Cagp] '" & Cagp.ToString() & "'" & vbCrLf)

                ' A Cagp of 0 counts as no key, but CacDat passes Required True, so a 0 reached
                ' from there still gets a connection check and returns False on a miss.
                If Cagp = Nothing Then
                    blnPrimaryKeyNull = True
                End If

                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding CacGrp record..." _
                           & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() _
                           & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
                End If

                If .Find(moDatabase) = False Then
                    blnSuccess = False
                    ' Same rule as the other overloads: a zero key on an optional lookup is not an
                    ' error.
                    If ((blnPrimaryKeyNull = False) Or (Required = True)) Then
                        blnConnected = moDatabase.CheckConnection()
                        If blnConnected = False Then
                            mblnFailure = True
                            mstrErrorMessage = "Database Connection Lost"
                            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & " - Will keep retrying" & vbCrLf & _
                                                   "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() & vbCrLf & _
                                                   "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
                            Return False
                        Else
                            mblnFailure = False
                            mstrErrorMessage = "Corrupted Record - Skipped!"
                            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & _
                                                   "Database connection is good and all primary keys present." & vbCrLf & _
                                                   "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() & vbCrLf & _
                                                   "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
                            Return False
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            ' The message names CacGrp so the log shows which level of a nested chain threw.
            mblnFailure = True
            mstrErrorMessage = "Failure resolving CacGrp record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, _
                                   mstrErrorMessage & vbCrLf & _
                                   "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() _
                                   & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            Return False
        End Try

        AddNode(NodeToAddTo, "CacGrp_Name", CacGrp.Name)
        ' At this point both branches return True, because CacGrp has no parent record to resolve.
        If blnSuccess = False Then Return True

        Return True

    End Function

    ''' <summary>
    ''' Resolves a CacDat record by its Cac key, adds CacDat_Name, then resolves the group it
    ''' belongs to through its Cagp field.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, _
                                      ByVal CacDat As CacDat, _
                                      ByVal Cac As Integer, _
                                      ByVal Required As Boolean) As Boolean

        Dim blnSuccess As Boolean = True
        Dim blnPrimaryKeyNull As Boolean = False
        Dim blnConnected As Boolean = True
        Dim strTableKeys As New System.Text.StringBuilder

        Try
            With CacDat
                .Cac = Cac
                .CacFlag = SQLFlagConstants.WhereEqual
                strTableKeys.Append("PrimaryKey [CacDat.Cac] '" & Cac.ToString() & "'" & vbCrLf)

                ' A Cac of 0 with Required False and no match yields True with only CacDat_Name
                ' added.
                If Cac = Nothing Then
                    blnPrimaryKeyNull = True
                End If

                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding CacDat record..." _
                           & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() _
                           & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
                End If

                If .Find(moDatabase) = False Then
                    blnSuccess = False
                    ' When this condition holds, every outcome below returns False; only the
                    ' connection state decides the message and mblnFailure.
                    If ((blnPrimaryKeyNull = False) Or (Required = True)) Then
                        blnConnected = moDatabase.CheckConnection()
                        If blnConnected = False Then
                            mblnFailure = True
                            mstrErrorMessage = "Database Connection Lost"
                            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & " - Will keep retrying" & vbCrLf & _
                                                   "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() & vbCrLf & _
                                                   "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
                            Return False
                        Else
                            mblnFailure = False
                            mstrErrorMessage = "Corrupted Record - Skipped!"
                            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & _
                                                   "Database connection is good and all primary keys present." & vbCrLf & _
                                                   "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() & vbCrLf & _
                                                   "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
                            Return False
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            ' The document error is set only here, not on the miss paths above, which only log.
            mblnFailure = True
            mstrErrorMessage = "Failure resolving CacDat record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, _
                                   mstrErrorMessage & vbCrLf & _
                                   "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() _
                                   & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            Return False
        End Try

        AddNode(NodeToAddTo, "CacDat_Name", CacDat.Name)
        If blnSuccess = False Then Return True

        ' Example: a CacDat whose Cagp is 12 leads to a CacGrp lookup for 12. If that row is
        ' missing while the connection is up, this call returns False, and the CacDat_Name node
        ' already added stays on the node.
        If Not Me.AddResolvedNames(NodeToAddTo, New CacGrp, CacDat.Cagp, True) Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Resolves a PrcsDat record by its Prcs key and adds PrcsDat_Name. It ends the chain and is
    ''' reached from CtrlLim with Required True.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, _
                                      ByVal PrcsDat As PrcsDat, _
                                      ByVal Prcs As Integer, _
                                      ByVal Required As Boolean) As Boolean

        Dim blnSuccess As Boolean = True
        Dim blnPrimaryKeyNull As Boolean = False
        Dim blnConnected As Boolean = True
        Dim strTableKeys As New System.Text.StringBuilder

        Try
            With PrcsDat
                .Prcs = Prcs
                .PrcsFlag = SQLFlagConstants.WhereEqual
                strTableKeys.Append("PrimaryKey [PrcsDat.Prcs] '" & Prcs.ToString() & "'" & vbCrLf)

                ' A Prcs of 0 is treated as absent; from CtrlLim it is still checked because
                ' Required is True.
                If Prcs = Nothing Then
                    blnPrimaryKeyNull = True
                End If

                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding PrcsDat record..." _
                           & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() _
                           & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
                End If

                If .Find(moDatabase) = False Then
                    blnSuccess = False
                    ' With Required True, a miss always leads to the connection check, even for a
                    ' key of 0.
                    If ((blnPrimaryKeyNull = False) Or (Required = True)) Then
                        blnConnected = moDatabase.CheckConnection()
                        If blnConnected = False Then
                            mblnFailure = True
                            mstrErrorMessage = "Database Connection Lost"
                            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & " - Will keep retrying" & vbCrLf & _
                                                   "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() & vbCrLf & _
                                                   "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
                            Return False
                        Else
                            mblnFailure = False
                            mstrErrorMessage = "Corrupted Record - Skipped!"
                            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & _
                                                   "Database connection is good and all primary keys present." & vbCrLf & _
                                                   "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() & vbCrLf & _
                                                   "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
                            Return False
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            ' Returning False here also ends the CtrlLim chain that called this overload, so the
            ' test lookup after it does not run.
            mblnFailure = True
            mstrErrorMessage = "Failure resolving PrcsDat record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, _
                                   mstrErrorMessage & vbCrLf & _
                                   "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() _
                                   & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            Return False
        End Try

        AddNode(NodeToAddTo, "PrcsDat_Name", PrcsDat.Name)
        ' Both branches return True here, since PrcsDat has no parent record to resolve.
        If blnSuccess = False Then Return True

        Return True

    End Function

    ''' <summary>
    ''' Resolves a CtrlLim record by its Ctrl key, adds its Eftm value, then resolves its part,
    ''' process and test in that order.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, _
                                      ByVal CtrlLim As CtrlLim, _
                                      ByVal Ctrl As Integer, _
                                      ByVal Required As Boolean) As Boolean

        Dim blnSuccess As Boolean = True
        Dim blnPrimaryKeyNull As Boolean = False
        Dim blnConnected As Boolean = True
        Dim strTableKeys As New System.Text.StringBuilder

        Try
            With CtrlLim
                .Ctrl = Ctrl
                .CtrlFlag = SQLFlagConstants.WhereEqual
                strTableKeys.Append("PrimaryKey [CtrlLim.Ctrl] '" & Ctrl.ToString() & "'" & vbCrLf)

                ' A Ctrl of 0 with Required False and no match adds CtrlLim_Eftm and returns True
                ' without the three lookups.
                If Ctrl = Nothing Then
                    blnPrimaryKeyNull = True
                End If

                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding CtrlLim record..." _
                           & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() _
                           & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
                End If

                If .Find(moDatabase) = False Then
                    blnSuccess = False
                    ' Required only matters when the key is 0; a nonzero key that misses is always
                    ' checked.
                    If ((blnPrimaryKeyNull = False) Or (Required = True)) Then
                        blnConnected = moDatabase.CheckConnection()
                        If blnConnected = False Then
                            mblnFailure = True
                            mstrErrorMessage = "Database Connection Lost"
                            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & " - Will keep retrying" & vbCrLf & _
                                                   "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() & vbCrLf & _
                                                   "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
                            Return False
                        Else
                            mblnFailure = False
                            mstrErrorMessage = "Corrupted Record - Skipped!"
                            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & _
                                                   "Database connection is good and all primary keys present." & vbCrLf & _
                                                   "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() & vbCrLf & _
                                                   "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
                            Return False
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            ' Only exceptions thrown inside this Try are reported with the CtrlLim message; a
            ' nested lookup that fails logs its own message.
            mblnFailure = True
            mstrErrorMessage = "Failure resolving CtrlLim record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, _
                                   mstrErrorMessage & vbCrLf & _
                                   "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() _
                                   & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            Return False
        End Try

        ' Eftm is the only CtrlLim field copied into the node; the part, process and test keys are
        ' turned into names by the lookups below.
        AddNode(NodeToAddTo, "CtrlLim_Eftm", CtrlLim.Eftm)
        If blnSuccess = False Then Return True

        ' The three lookups run in sequence and stop at the first False. If the process lookup
        ' fails, the part names stay added but the test is never looked up.
        If Not Me.AddResolvedNames(NodeToAddTo, New PartDat, CtrlLim.Part, True) Then
            Return False
        End If

        If Not Me.AddResolvedNames(NodeToAddTo, New PrcsDat, CtrlLim.Prcs, True) Then
            Return False
        End If

        ' The test lookup runs only after the part and process lookups both returned True.
        If Not Me.AddResolvedNames(NodeToAddTo, New TestDat, CtrlLim.Test, True) Then
            Return False
        End If

        Return True

    End Function

#End Region

#Region "SpcMail"

    ''' <summary>
    ''' Resolves a SpcMail record by its Mail key, copies six of its fields into the node as they
    ''' are, then resolves the employee it refers to.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, _
                                      ByVal SpcMail As SpcMail, _
                                      ByVal Mail As Integer, _
                                      ByVal Required As Boolean) As Boolean

        Dim blnSuccess As Boolean = True
        Dim blnPrimaryKeyNull As Boolean = False
        Dim blnConnected As Boolean = True
        Dim strTableKeys As New System.Text.StringBuilder

        Try
            With SpcMail
                .Mail = Mail
                .MailFlag = SQLFlagConstants.WhereEqual
                strTableKeys.Append("PrimaryKey [SpcMail.Mail] '" & Mail.ToString() & "'" & vbCrLf)

                ' A Mail of 0 is treated as absent; with Required False and no match, the six
                ' fields below are still written.
                If Mail = Nothing Then
                    blnPrimaryKeyNull = True
                End If

                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding SpcMail record..." _
                           & vbCrLf & "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() _
                           & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
                End If

                If .Find(moDatabase) = False Then
                    blnSuccess = False
                    ' The miss handling matches the other overloads: nonzero or required keys are
                    ' errors, and the connection check picks the message.
                    If ((blnPrimaryKeyNull = False) Or (Required = True)) Then
                        blnConnected = moDatabase.CheckConnection()
                        If blnConnected = False Then
                            mblnFailure = True
                            mstrErrorMessage = "Database Connection Lost"
                            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & " - Will keep retrying" & vbCrLf & _
                                                   "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() & vbCrLf & _
                                                   "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
                            Return False
                        Else
                            mblnFailure = False
                            mstrErrorMessage = "Corrupted Record - Skipped!"
                            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & _
                                                   "Database connection is good and all primary keys present." & vbCrLf & _
                                                   "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() & vbCrLf & _
                                                   "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
                            Return False
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            ' mblnFailure is set True here, the same as for a lost connection, while a corrupted
            ' record leaves it False.
            mblnFailure = True
            mstrErrorMessage = "Failure resolving SpcMail record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, _
                                   mstrErrorMessage & vbCrLf & _
                                   "KEYS USED TO LOCATE RECORD" & vbCrLf & strTableKeys.ToString() _
                                   & vbCrLf & "DOCUMENT(INPROCESS)" & vbCrLf & FormatXml(NodeToAddTo), False)
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            Return False
        End Try

        ' These six values are written unresolved, one node each. After an allowed miss they hold
        ' whatever the unmatched record contains.
        AddNode(NodeToAddTo, "SpcMail_Ptgp", SpcMail.Ptgp)
        AddNode(NodeToAddTo, "SpcMail_Part", SpcMail.Part)
        AddNode(NodeToAddTo, "SpcMail_Prgp", SpcMail.Prgp)
        AddNode(NodeToAddTo, "SpcMail_Prcs", SpcMail.Prcs)
        AddNode(NodeToAddTo, "SpcMail_Tsgp", SpcMail.Tsgp)
        AddNode(NodeToAddTo, "SpcMail_Test", SpcMail.Test)
        ' An allowed miss returns True here, skipping the employee lookup because there is no
        ' loaded Empl value.
        If blnSuccess = False Then Return True

        ' The employee is required, so an Empl of 0 or a missing EmplInf row makes the whole
        ' SpcMail call return False, while the six nodes already added remain.
        If Not Me.AddResolvedNames(NodeToAddTo, New EmplInf, SpcMail.Empl, True) Then
            Return False
        End If

        Return True

    End Function

#End Region

#End Region

End Class
