' Resolves integer keys into related database records and appends the resolved values to an XML
' node as child elements. Each overload loads one record type by its primary key through
' moDatabase. When the record exists, the overload passes that record's foreign keys to the
' overloads for the related types with Required set to True, so one call walks a chain of lookups;
' for example, SpecLim leads to PartDat and TestDat, and PartRev leads to PartDat. All overloads
' report through the shared mblnFailure, mstrErrorMessage and moEventLogger members. A False
' result stops the chain at once. True means the record resolved, or a zero, optional key was
' allowed to stay unresolved.
Imports BelviMex.Interop.quameTo
Imports System.Text
Imports System.Xml
Imports System.Xml.Schema
Imports BelviMex.Diagnostics
Partial Public Class UDIReader
#Region "Private Methods"
    ''' <summary>
    ''' Looks up the JobOpPrcs row whose Jopr matches the given key and, if it is found, resolves
    ''' its Jbop and Prcs references. Returns False on a lost connection, a missing row or an
    ''' exception, and mblnFailure tells these cases apart for the caller.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, ByVal JobOpPrcs As JobOpPrcs, ByVal Jopr As Integer, ByVal Required As Boolean) As Boolean
        ' Starts True so that only a failed Find clears it; it is read after the Try block to
        ' decide whether to descend to related records.
        Dim lblnRecordFound As Boolean = True
        ' A zero key is treated as "no reference" rather than a broken one, but only when the
        ' caller did not mark the lookup as required.
        Dim lblnPrimaryKeyWasZero As Boolean = False

        Dim lblnConnection As Boolean = True
        ' Describes the key that was looked up; every log entry below reuses it so each entry
        ' shows which lookup it belongs to.
        Dim lsbKeysUsed As New System.Text.StringBuilder

        Try
            ' The key and its WhereEqual flag must both be set before Find so that the lookup is
            ' limited to this single key.
            JobOpPrcs.Jopr = Jopr
            JobOpPrcs.JoprFlag = SQLFlagConstants.WhereEqual
            ' Produces text such as PrimaryKey [JobOpPrcs.Jopr] '42' followed by a newline.
            lsbKeysUsed.Append("PrimaryKey [JobOpPrcs.Jopr] '" & Jopr.ToString & "'" & vbNewLine)
            If Jopr = 0 Then
                lblnPrimaryKeyWasZero = True
            End If
            ' Tracing happens only at logging level 4 or higher, and it includes the node as
            ' rendered by FormatXml, so the document state at each lookup is visible.
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding JobOpPrcs record..." + vbNewLine + "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
            End If
            If Not JobOpPrcs.Find(moDatabase) Then
                lblnRecordFound = False
                ' A miss counts as an error unless the key was 0 and the lookup is optional. With
                ' Jopr = 0 and Required = False the test is (False Or False), so the miss is
                ' tolerated and the method later returns True without resolving Jbop or Prcs. With
                ' Jopr = 0 and Required = True, or with any nonzero Jopr, the code goes on to the
                ' connection check.
                If (Not lblnPrimaryKeyWasZero) Or Required Then
                    ' Checking the connection after the miss decides whether the database could
                    ' not be reached or the row is simply absent.
                    lblnConnection = moDatabase.CheckConnection(False)
                    If Not lblnConnection Then
                        ' Setting mblnFailure to True marks the case that the log calls retryable,
                        ' unlike the skip below.
                        Me.mblnFailure = True
                        Me.mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, Me.mstrErrorMessage & " - Will keep retrying" & vbNewLine & "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
                        Return False
                    End If
                    ' Clearing mblnFailure while still returning False lets a caller treat this as
                    ' a skipped record rather than a processing failure; mstrErrorMessage still
                    ' carries the reason.
                    Me.mblnFailure = False
                    Me.mstrErrorMessage = "Corrupted Record - Skipped!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, Me.mstrErrorMessage + vbNewLine & "Database connection is good and all primary keys present." & vbNewLine & "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
                    Return False
                End If
            End If
        Catch ex As Exception
            ' Any exception during the lookup is reported as a failure, and it is also recorded as
            ' a document error when a status engine is attached.
            Me.mblnFailure = True
            Me.mstrErrorMessage = "Failure resolving JobOpPrcs record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, Me.mstrErrorMessage + vbNewLine & "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
            ' The status engine is optional, and this guard keeps a missing engine from raising a
            ' second exception inside the handler.
            If Me.moStatusEngine IsNot Nothing Then
                Me.moStatusEngine.SetDocumentError(Me.mstrErrorMessage, False)
            End If
            Return False
        End Try
        ' Reached only when Find missed on a zero, optional key; related records are not resolved
        ' because their keys would come from a row that was never loaded.
        If Not lblnRecordFound Then
            Return True
        End If


        ' The related keys come from the loaded row and are passed with Required True, so a zero
        ' Jbop here is not excused the way an optional top-level key is.
        If Not Me.AddResolvedNames(NodeToAddTo, New JobOp, JobOpPrcs.Jbop, True) Then
            Return False
        End If

        ' Runs only if the JobOp chain succeeded; a False from either call is returned
        ' immediately, so no later reference is resolved once one has failed.
        If Not Me.AddResolvedNames(NodeToAddTo, New PrcsDat, JobOpPrcs.Prcs, True) Then
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Uses the same lookup and error handling as the JobOpPrcs overload, keyed on Jolt; a found
    ''' row continues to its Jbop and Lot references.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, ByVal JobOpLot As JobOpLot, ByVal Jolt As Integer, ByVal Required As Boolean) As Boolean
        Dim lblnRecordFound As Boolean = True
        Dim lblnPrimaryKeyWasZero As Boolean = False

        Dim lblnConnection As Boolean = True
        Dim lsbKeysUsed As New System.Text.StringBuilder

        Try
            JobOpLot.Jolt = Jolt
            JobOpLot.JoltFlag = SQLFlagConstants.WhereEqual
            lsbKeysUsed.Append("PrimaryKey [JobOpLot.Jolt] '" & Jolt.ToString & "'" & vbNewLine)
            If Jolt = 0 Then
                lblnPrimaryKeyWasZero = True
            End If
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding JobOpLot record..." + vbNewLine + "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
            End If
            If Not JobOpLot.Find(moDatabase) Then
                lblnRecordFound = False
                ' For example, Jolt = 57 with no matching row and a live connection logs
                ' "Corrupted Record - Skipped!" and returns False with mblnFailure False.
                If (Not lblnPrimaryKeyWasZero) Or Required Then
                    lblnConnection = moDatabase.CheckConnection(False)
                    If Not lblnConnection Then
                        Me.mblnFailure = True
                        Me.mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, Me.mstrErrorMessage & " - Will keep retrying" & vbNewLine & "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
                        Return False
                    End If
                    Me.mblnFailure = False
                    Me.mstrErrorMessage = "Corrupted Record - Skipped!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, Me.mstrErrorMessage + vbNewLine & "Database connection is good and all primary keys present." & vbNewLine & "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
                    Return False
                End If
            End If
        Catch ex As Exception
            Me.mblnFailure = True
            ' The message names the record type, so a log entry shows which overload raised the
            ' exception.
            Me.mstrErrorMessage = "Failure resolving JobOpLot record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, Me.mstrErrorMessage + vbNewLine & "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
            If Me.moStatusEngine IsNot Nothing Then
                Me.moStatusEngine.SetDocumentError(Me.mstrErrorMessage, False)
            End If
            Return False
        End Try
        ' Only a tolerated miss on a zero, optional Jolt leads here, and it counts as success.
        If Not lblnRecordFound Then
            Return True
        End If


        If Not Me.AddResolvedNames(NodeToAddTo, New JobOp, JobOpLot.Jbop, True) Then
            Return False
        End If

        ' The row's Lot value is resolved through the PartLot overload, and only after Jbop has
        ' resolved.
        If Not Me.AddResolvedNames(NodeToAddTo, New PartLot, JobOpLot.Lot, True) Then
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Keyed on Jods; after a successful find it resolves Jbop first and then Desc through the
    ''' DescDat overload.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, ByVal JobOpDsc As JobOpDsc, ByVal Jods As Integer, ByVal Required As Boolean) As Boolean
        Dim lblnRecordFound As Boolean = True
        Dim lblnPrimaryKeyWasZero As Boolean = False

        Dim lblnConnection As Boolean = True
        Dim lsbKeysUsed As New System.Text.StringBuilder

        Try
            JobOpDsc.Jods = Jods
            JobOpDsc.JodsFlag = SQLFlagConstants.WhereEqual
            lsbKeysUsed.Append("PrimaryKey [JobOpDsc.Jods] '" & Jods.ToString & "'" & vbNewLine)
            If Jods = 0 Then
                lblnPrimaryKeyWasZero = True
            End If
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding JobOpDsc record..." + vbNewLine + "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
            End If
            If Not JobOpDsc.Find(moDatabase) Then
                lblnRecordFound = False
                ' As in the other overloads, a nonzero Jods that is not found is never tolerated,
                ' even when Required is False.
                If (Not lblnPrimaryKeyWasZero) Or Required Then
                    lblnConnection = moDatabase.CheckConnection(False)
                    If Not lblnConnection Then
                        Me.mblnFailure = True
                        Me.mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, Me.mstrErrorMessage & " - Will keep retrying" & vbNewLine & "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
                        Return False
                    End If
                    Me.mblnFailure = False
                    Me.mstrErrorMessage = "Corrupted Record - Skipped!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, Me.mstrErrorMessage + vbNewLine & "Database connection is good and all primary keys present." & vbNewLine & "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
                    Return False
                End If
            End If
        Catch ex As Exception
            Me.mblnFailure = True
            Me.mstrErrorMessage = "Failure resolving JobOpDsc record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, Me.mstrErrorMessage + vbNewLine & "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
            If Me.moStatusEngine IsNot Nothing Then
                Me.moStatusEngine.SetDocumentError(Me.mstrErrorMessage, False)
            End If
            Return False
        End Try
        If Not lblnRecordFound Then
            Return True
        End If


        If Not Me.AddResolvedNames(NodeToAddTo, New JobOp, JobOpDsc.Jbop, True) Then
            Return False
        End If

        ' Desc is resolved through the DescDat overload with Required True, so a zero Desc on a
        ' found row makes this method return False unless Find succeeds for key 0.
        If Not Me.AddResolvedNames(NodeToAddTo, New DescDat, JobOpDsc.Desc, True) Then
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Unlike the job-operation overloads, this one writes into the document itself by adding a
    ''' PartRev_Name element, and then it resolves Part.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, ByVal PartRev As PartRev, ByVal Ptrv As Integer, ByVal Required As Boolean) As Boolean
        Dim lblnRecordFound As Boolean = True
        Dim lblnPrimaryKeyWasZero As Boolean = False

        Dim lblnConnection As Boolean = True
        Dim lsbKeysUsed As New System.Text.StringBuilder

        Try
            PartRev.Ptrv = Ptrv
            PartRev.PtrvFlag = SQLFlagConstants.WhereEqual
            lsbKeysUsed.Append("PrimaryKey [PartRev.Ptrv] '" & Ptrv.ToString & "'" & vbNewLine)
            If Ptrv = 0 Then
                lblnPrimaryKeyWasZero = True
            End If
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding PartRev record..." + vbNewLine + "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
            End If
            If Not PartRev.Find(moDatabase) Then
                lblnRecordFound = False
                If (Not lblnPrimaryKeyWasZero) Or Required Then
                    lblnConnection = moDatabase.CheckConnection(False)
                    If Not lblnConnection Then
                        Me.mblnFailure = True
                        Me.mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, Me.mstrErrorMessage & " - Will keep retrying" & vbNewLine & "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
                        Return False
                    End If
                    Me.mblnFailure = False
                    Me.mstrErrorMessage = "Corrupted Record - Skipped!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, Me.mstrErrorMessage + vbNewLine & "Database connection is good and all primary keys present." & vbNewLine & "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
                    Return False
                End If
            End If
        Catch ex As Exception
            Me.mblnFailure = True
            Me.mstrErrorMessage = "Failure resolving PartRev record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, Me.mstrErrorMessage + vbNewLine & "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
            If Me.moStatusEngine IsNot Nothing Then
                Me.moStatusEngine.SetDocumentError(Me.mstrErrorMessage, False)
            End If
            Return False
        End Try
        ' AddNode runs whether or not Find succeeded, so a zero, optional Ptrv still produces a
        ' PartRev_Name element holding whatever Name the unloaded object carries.
        AddNode(NodeToAddTo, "PartRev_Name", PartRev.Name)
        If Not lblnRecordFound Then
            Return True
        End If


        ' Part is resolved through the PartDat overload only when the PartRev row was actually
        ' found.
        If Not Me.AddResolvedNames(NodeToAddTo, New PartDat, PartRev.Part, True) Then
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' A leaf lookup: it adds LimTyp_Name and starts no further lookups, so once the Try block
    ''' completes the result is True.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, ByVal LimTyp As LimTyp, ByVal Ltyp As Integer, ByVal Required As Boolean) As Boolean
        Dim lblnRecordFound As Boolean = True
        Dim lblnPrimaryKeyWasZero As Boolean = False

        Dim lblnConnection As Boolean = True
        Dim lsbKeysUsed As New System.Text.StringBuilder

        Try
            LimTyp.Ltyp = Ltyp
            LimTyp.LtypFlag = SQLFlagConstants.WhereEqual
            lsbKeysUsed.Append("PrimaryKey [LimTyp.Ltyp] '" & Ltyp.ToString & "'" & vbNewLine)
            If Ltyp = 0 Then
                lblnPrimaryKeyWasZero = True
            End If
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding LimTyp record..." + vbNewLine + "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
            End If
            If Not LimTyp.Find(moDatabase) Then
                lblnRecordFound = False
                If (Not lblnPrimaryKeyWasZero) Or Required Then
                    lblnConnection = moDatabase.CheckConnection(False)
                    If Not lblnConnection Then
                        Me.mblnFailure = True
                        Me.mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, Me.mstrErrorMessage & " - Will keep retrying" & vbNewLine & "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
                        Return False
                    End If
                    Me.mblnFailure = False
                    Me.mstrErrorMessage = "Corrupted Record - Skipped!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, Me.mstrErrorMessage + vbNewLine & "Database connection is good and all primary keys present." & vbNewLine & "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
                    Return False
                End If
            End If
        Catch ex As Exception
            Me.mblnFailure = True
            Me.mstrErrorMessage = "Failure resolving LimTyp record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, Me.mstrErrorMessage + vbNewLine & "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
            If Me.moStatusEngine IsNot Nothing Then
                Me.moStatusEngine.SetDocumentError(Me.mstrErrorMessage, False)
            End If
            Return False
        End Try
        ' The name is added before the found check, so it is written for a tolerated miss on a
        ' zero, optional Ltyp as well as for a found row.
        AddNode(NodeToAddTo, "LimTyp_Name", LimTyp.Name)
        If Not lblnRecordFound Then
            Return True
        End If
        Return True
    End Function
    ''' <summary>
    ''' Copies five fields of the SpecLim row into the document without further lookups, and
    ''' resolves only Part and Test through other overloads.
    ''' </summary>
    Private Function AddResolvedNames(ByVal NodeToAddTo As XmlNode, ByVal SpecLim As SpecLim, ByVal Spec As Integer, ByVal Required As Boolean) As Boolean
        Dim lblnRecordFound As Boolean = True
        Dim lblnPrimaryKeyWasZero As Boolean = False

        Dim lblnConnection As Boolean = True
        Dim lsbKeysUsed As New System.Text.StringBuilder

        Try
            SpecLim.Spec = Spec
            SpecLim.SpecFlag = SQLFlagConstants.WhereEqual
            lsbKeysUsed.Append("PrimaryKey [SpecLim.Spec] '" & Spec.ToString & "'" & vbNewLine)
            ' Spec is the key matched by Find, and a zero value is excused only when Required is
            ' False.
            If Spec = 0 Then
                lblnPrimaryKeyWasZero = True
            End If
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Finding SpecLim record..." + vbNewLine + "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
            End If
            If Not SpecLim.Find(moDatabase) Then
                lblnRecordFound = False
                If (Not lblnPrimaryKeyWasZero) Or Required Then
                    lblnConnection = moDatabase.CheckConnection(False)
                    If Not lblnConnection Then
                        Me.mblnFailure = True
                        Me.mstrErrorMessage = "Database Connection Lost"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, Me.mstrErrorMessage & " - Will keep retrying" & vbNewLine & "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
                        Return False
                    End If
                    Me.mblnFailure = False
                    Me.mstrErrorMessage = "Corrupted Record - Skipped!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, Me.mstrErrorMessage + vbNewLine & "Database connection is good and all primary keys present." & vbNewLine & "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
                    Return False
                End If
            End If
        Catch ex As Exception
            Me.mblnFailure = True
            Me.mstrErrorMessage = "Failure resolving SpecLim record!"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, Me.mstrErrorMessage + vbNewLine & "KEYS USED TO LOCATE RECORD" & vbNewLine & lsbKeysUsed.ToString & vbNewLine & "DOCUMENT(INPROCESS)" & vbNewLine & Me.FormatXml(NodeToAddTo))
            If Me.moStatusEngine IsNot Nothing Then
                Me.moStatusEngine.SetDocumentError(Me.mstrErrorMessage, False)
            End If
            Return False
        End Try
        ' These values are written as the object holds them, not resolved to names. Like
        ' PartRev_Name, they are added even when a zero optional Spec left the object unloaded.
        AddNode(NodeToAddTo, "SpecLim_Rev", SpecLim.Rev)
        AddNode(NodeToAddTo, "SpecLim_Prcs", SpecLim.Prcs)
        AddNode(NodeToAddTo, "SpecLim_Job", SpecLim.Job)
        AddNode(NodeToAddTo, "SpecLim_Lot", SpecLim.Lot)
        AddNode(NodeToAddTo, "SpecLim_Ltyp", SpecLim.Ltyp)
        ' A tolerated miss skips Part and Test, because their keys would come from a row that was
        ' never loaded.
        If Not lblnRecordFound Then
            Return True
        End If


        ' Part is resolved before Test; if Part returns False, Test is never looked up.
        If Not Me.AddResolvedNames(NodeToAddTo, New PartDat, SpecLim.Part, True) Then
            Return False
        End If

        ' Test is resolved through the TestDat overload with Required True, and its result is the
        ' last condition before success.
        If Not Me.AddResolvedNames(NodeToAddTo, New TestDat, SpecLim.Test, True) Then
            Return False
        End If

        Return True
    End Function
#End Region
End Class
