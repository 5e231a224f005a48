' Reads one XML document whose child elements are named Table_Field and pushes their values
' through a set of per-table processors, reporting the outcome through shared fields instead of
' exceptions. ProcessUDIs first checks that the toolkit is enabled, has a lock object and has a
' connected database. Then, holding moSyncLock, it parses and validates the IDEF root and hands
' each child element to the Parse routine chosen by the table part of its name. After every
' element is parsed, it calls the per-table Process methods in a fixed If/ElseIf chain that stops
' at the first False. A False result leaves its details in mblnError, mstrErrorReason,
' meStatusCode and mblnRetryDocument.
Partial Public Class UDIToolkit
  Implements System.IDisposable

#Region " Routines "

#Region " Public Routines "

#Region " Initialization "


#End Region

#Region " Properties "

#End Region

#Region " Methods "

  ''' <summary>Process the specified document.</summary>
  ''' <param name="IDefDocument">The XML Document to process.</param>
  ''' <returns>Boolean indicating if the process succeeded and a UDI was created.</returns>
  Public Function ProcessUDIs(ByVal IDefDocument As IDEFDocument) As Boolean

    ' xmlDoc is created fresh on every call, so no nodes from a previous document can leak into
    ' this one. The two DateTime locals below keep their default value when the document has no
    ' Crtm/Edtm attributes, and that default is what every processor then receives.
    Dim xmlDoc As New Xml.XmlDocument
    Dim xmlRootNode As Xml.XmlNode
    Dim xmlNode As Xml.XmlNode
    ' strTableName and strFieldName are overwritten for each child element in the loop, so they
    ' only describe the element currently being dispatched.
    Dim strFieldName As String
    Dim strTableName As String
    ' Holds the current element name split on underscores. The loop accepts the element only when
    ' this array has exactly two entries.
    Dim astrTableFieldName() As String
    ' The SubType text is upper-cased only when it is compared. The original casing is what goes
    ' into every Process call and every error message.
    Dim strSubType As String
    Dim strDocumentCreationTime As String
    Dim strDocumentEditTime As String
    Dim dtmDocumentCreationTime As DateTime
    Dim dtmDocumentEditTime As DateTime
    ' Collects the text for a failing processor. It is allocated only after the parse phase
    ' succeeds, just before the processor chain runs.
    Dim sbMessage As System.Text.StringBuilder

    'Clear out Error reason
    mblnError = False
    ' All outcome fields are reset before any guard runs, so each return path reports only this
    ' call's result. The event logger just below is created on the first call and reused
    ' afterwards, so it exists for every log call in the method.
    mstrErrorReason = ""

    'Clear out status code
    meStatusCode = StatusCodes.scNone

    'Assume the Document doesn't need to be retried
    mblnRetryDocument = False

    'If the event logger hasn't been created, create it
    If moEventLogger Is Nothing Then _
      moEventLogger = New BelviMex.Diagnostics.EventLogger("EIS\UDIToolkit")

    'Don't allow processing if IDEF Toolkit is disabled
    If Not mblnEnabled Then
      ' A disabled toolkit fails before the lock is taken and before any database object is
      ' touched. mblnRetryDocument has just been set False, so the document is reported as not
      ' worth resubmitting.
      mblnError = True
      mstrErrorReason = "Unable to process documents when UDIToolkit is Disabled!"
      meStatusCode = StatusCodes.scNotEnabled
      Return False
    End If

    'Make sure a SyncLock object is supplied, otherwise fail
    If moSyncLock Is Nothing Then
      ' SyncLock cannot lock on Nothing, so the method stops here before reaching that statement.
      ' This path reports the same reason text and scNotEnabled status as the disabled case.
      mblnError = True
      mstrErrorReason = "Unable to process documents when UDIToolkit is Disabled!"
      meStatusCode = StatusCodes.scNotEnabled
      Return False
    End If


    'Check to see if we have a database object
    If moDatabase Is Nothing Then

      ' A missing database object is treated as a setup problem and not a transient one: retry is
      ' forced False. No database objects are disposed on this path.
      mblnError = True
      mblnRetryDocument = False
      mstrErrorReason = "No database object has been supplied"
      meStatusCode = StatusCodes.scNoDatabase
      Return False

    End If

    'And is it actually connected to a database
    If Not moDatabase.IsConnected Then

      ' A database object that exists but is not connected is the only pre-lock failure that sets
      ' mblnRetryDocument True. That marks the document as one to resubmit later instead of
      ' rejecting it.
      mblnError = True
      mblnRetryDocument = True
      mstrErrorReason = "Database not connected"
      meStatusCode = StatusCodes.scNoConnection
      Return False

    End If

    'Lock the thread to allow only one UDIToolkit to process documents at a time
    'NOTES:
    '  Different threads will have different Toolkit objects and thus process documents 
    '  simultaneously.  We need to guarantee that a single calling thread does so
    '  in a synchronous fasion so that database constraints are met on inserts/updates.
    SyncLock moSyncLock

      'Clear out error indicators
      mintAFlagMask = 0
      ' The four flag fields are cleared inside the lock for each document, before any element is
      ' parsed. SpecLim is the only processor in the chain that is handed them, so values from the
      ' previous document reach it only if something re-sets them while this one is parsed.
      mintAFlagBits = 0
      mintEFlagMask = 0
      mintEFlagBits = 0

      'Parse the XML
      Try

        'Log reading
        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Reading XML Document", False)

        'Read the document without resolving external entities
        xmlDoc.XmlResolver = Nothing
        ' Setting XmlResolver to Nothing before LoadXml stops the parser from fetching any DTD or
        ' external entity the text refers to. LoadXml throws on malformed text, and the Catch
        ' below turns that into scInvalidIDEFDocument. PreserveWhitespace is left False, so
        ' whitespace between elements is dropped and never appears as a child node in the loop
        ' further down.
        xmlDoc.LoadXml(IDefDocument.IDEF)

        'Get the root IDEF Node
        xmlRootNode = xmlDoc.SelectSingleNode("IDEF")

      Catch Err As Exception
        ' The raw input, passed through FormatXml, is embedded in the reason together with the
        ' parser's message. The reason text therefore grows with the size of the submitted
        ' document.
        mblnError = True
        mstrErrorReason = "Invalid IDEF Document!" & vbCrLf & _
                          FormatXml(IDefDocument.IDEF) & vbCrLf & Err.Message
        meStatusCode = StatusCodes.scInvalidIDEFDocument
        Return False
      End Try

      'The root element must be IDEF
      If xmlRootNode Is Nothing Then
        ' SelectSingleNode called on the document matches only a top-level element named exactly
        ' IDEF, because XPath name tests are case-sensitive. A well-formed document whose root is
        ' idef, or any other name, ends up here with xmlRootNode still Nothing.
        mblnError = True
        mstrErrorReason = "Invalid IDEF Document!" & vbCrLf & _
                          FormatXml(IDefDocument.IDEF)
        meStatusCode = StatusCodes.scInvalidIDEFDocument
        Return False
      End If

      ' This entry is written after the root is confirmed and before the attribute checks. For a
      ' document that lacks Type, it is the last progress entry before the failure.
      moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Validating IDEF Document Type", False)

      'Check Type Attribute
      If xmlRootNode.Attributes("Type") Is Nothing Then

        ' Only the presence of Type is checked. Its value is logged below but never compared
        ' against anything in this method, so any Type value passes.
        mblnError = True
        mstrErrorReason = "Missing Type Attribute in IDEF Document!" & vbCrLf & _
                          FormatXml(xmlRootNode)
        meStatusCode = StatusCodes.scInvalidIDEFType

        Return False

      End If

      'Check the SubType attribute
      strSubType = ""
      ' SubType is optional. When it is absent, strSubType stays empty; the Select below accepts
      ' that, and the checks further down then forbid the Crtm, Edtm and User attributes.
      If Not xmlRootNode.Attributes("SubType") Is Nothing Then
        strSubType = xmlRootNode.Attributes("SubType").Value
      End If
      ' Reading Type's Value here relies on the guard above having already returned when the
      ' attribute is missing. Moving this log call above that guard would throw for documents
      ' without Type.
      moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "IDEF Document Type: '" & xmlRootNode.Attributes("Type").Value & "'  SubType:'" & strSubType & "'" & vbCrLf & FormatXml(xmlRootNode), False)

      'Check the subtype
      Select Case strSubType.ToUpper

        ' The comparison is on strSubType.ToUpper, so the match ignores case: SubType="JobDat" and
        ' "JOBDAT" land on the same Case. This list names the same tables as the table Select
        ' inside the child loop, so a new table that should be accepted as a SubType needs an
        ' entry in both places.
        Case "" 'No subtype is valid

          'COInf area
        Case "COINF" 'COInf is the root table and is listed here for clarity
        ' Each Case in this run only accepts the name and does nothing else. The chosen subtype
        ' does not limit which tables the child elements may name; it is simply passed unchanged
        ' to every Process call later.
        Case "DIVINF"
        Case "SITEINF"
        Case "DEPTINF"
        Case "EMPLINF"
        Case "AREAINF"
        Case "PRCSUNT"
        Case "UNITTYP"

          'Testgrp area
        Case "TESTGRP"

          'ShftGrp/ShftDat area  
        Case "SHFTGRP"
        Case "SHFTDAT"

        Case "PRCSGRP"

        Case "PARTGRP"

        Case "MEASTYP"

          'JobGrp area
        Case "JOBGRP"

          'DescGrp Area
        Case "DESCGRP"
        Case "DESCDAT"

          'DefGrp area
        Case "DEFGRP"

          'Testdat area
        Case "TESTDAT"


          'Defdat Area
        Case "DEFDAT"

          'JobDat/JobDsc area
        Case "JOBDAT"
        Case "JOBDSC"

          'Partdat Area
        Case "PARTDAT"

          'Jobsum Area
        Case "JOBSUM"

          'DefOpp Area
        Case "DEFOPP"

          'PartSn Area
        Case "PARTSN"

          'CacGrp Area
        Case "CACGRP"
        Case "CACDAT"

          'Prcsdat Area
        Case "PRCSDAT"

          'Ctrllim Area
        Case "CTRLLIM"

          'Spcmail Area
        Case "SPCMAIL"

          'AccGrp Area
        Case "ACCGRP"
        Case "ACCLINK"
        Case "ACCDAT"

          'PartLot Area
        Case "PARTLOT"

          'LotSum Area
        Case "LOTSUM"

          'JobOp Area
        Case "JOBOP"
        Case "JOBOPPRCS"
        Case "JOBOPLOT"
        Case "JOBOPDSC"

          'PartRev Area
        Case "PARTREV"

          'LimTyp Area
        Case "LIMTYP"

          'SpecLim Area
        Case "SPECLIM"

          'NetInf area
        Case "NETINF"
        Case "WKSTINF"

          'NccLim Area
        Case "NCCLIM"

          'PrcsState Area
        Case "PRCSSTATEDEF"
        Case "PRCSSTATELOG"

        Case "DETLIM"

        Case Else
          ' Any other SubType is rejected before the User attribute, the dates or the children are
          ' examined. Retry is set False because resubmitting the same text would hit the same
          ' Case Else.
          mblnError = True
          mstrErrorReason = "Unsupported SubType attribute in XML (SubType='" & strSubType & "')" & vbCrLf & FormatXml(xmlRootNode)
          mblnRetryDocument = False
          meStatusCode = StatusCodes.scUnsupportedSubType

          Return False
      End Select


      'Check Crtm/Edtm Attributes
      If strSubType.Length = 0 And (Not xmlRootNode.Attributes("Crtm") Is Nothing Or Not xmlRootNode.Attributes("Edtm") Is Nothing) Then

        ' Worked cases for the two date checks: no SubType and no dates passes. No SubType with
        ' either Crtm or Edtm fails here with scMissingSubType. SubType="PartDat" with only Crtm
        ' fails the next check with scMissingDateAttribute. A SubType with both dates or with
        ' neither passes on.
        mblnError = True
        mstrErrorReason = "Crtm Specified without SubType" & vbCrLf & FormatXml(xmlRootNode)
        mblnRetryDocument = False
        meStatusCode = StatusCodes.scMissingSubType
        Return False

      ElseIf ((xmlRootNode.Attributes("Crtm") Is Nothing And Not xmlRootNode.Attributes("Edtm") Is Nothing) _
      Or (xmlRootNode.Attributes("Edtm") Is Nothing And Not xmlRootNode.Attributes("Crtm") Is Nothing)) _
      Then

        ' This branch is an exclusive-or on the two attributes' presence: it fires when exactly
        ' one of Crtm and Edtm exists. VB's And/Or do not short-circuit, which costs nothing here
        ' because every operand is only an Is Nothing test.
        mblnError = True
        mstrErrorReason = "Crtm and Edtm attributes must both be present" & vbCrLf & FormatXml(xmlRootNode)
        mblnRetryDocument = False
        meStatusCode = StatusCodes.scMissingDateAttribute
        Return False

      End If


      'Check for User Attribute
      moiiaUser = Nothing
      ' moiiaUser and mstrUserName are reset for each document, so a User from the previous call
      ' is not applied to a document that has none. With no User attribute, ProcessUser is still
      ' called below, with an empty name.
      mstrUserName = ""
      If Not xmlRootNode.Attributes("User") Is Nothing And strSubType.Length = 0 Then
        ' Like the dates, User is allowed only together with a SubType. A User attribute without
        ' SubType fails with the same scMissingSubType status as the Crtm case.
        mblnError = True
        mstrErrorReason = "User attribute requires a SubType attribute" & vbCrLf & FormatXml(xmlRootNode)
        mblnRetryDocument = False
        meStatusCode = StatusCodes.scMissingSubType
        Return False

      ElseIf Not xmlRootNode.Attributes("User") Is Nothing Then

        ' The attribute text is kept exactly as given, with no trimming or case change, and passed
        ' to ProcessUser just below. If ProcessUser returns False, this method returns at once
        ' without setting any error field itself. The reason and status are then whatever
        ' ProcessUser left.
        mstrUserName = xmlRootNode.Attributes("User").Value

      End If

      'Set the user Variable
      If Not ProcessUser(mstrUserName) Then Return False

      'Handle Document Date Attributes
      If Not xmlRootNode.Attributes("Crtm") Is Nothing Then
        strDocumentCreationTime = xmlRootNode.Attributes("Crtm").Value
        ' The Crtm and Edtm text is converted through Globalization.Conversion.Dates.UTC and not
        ' otherwise checked here. This part of the method sits outside every Try block, so any
        ' exception from the conversion propagates out of ProcessUDIs; leaving the SyncLock that
        ' way still releases the lock.
        dtmDocumentCreationTime = Globalization.Conversion.Dates.UTC(strDocumentCreationTime)
      End If

      If Not xmlRootNode.Attributes("Edtm") Is Nothing Then
        strDocumentEditTime = xmlRootNode.Attributes("Edtm").Value
        ' The earlier checks require both dates or neither. After these two blocks, therefore,
        ' either both DateTime values come from the document or both keep their default value.
        dtmDocumentEditTime = Globalization.Conversion.Dates.UTC(strDocumentEditTime)
      End If

      'Walk through each child node
      moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Stepping through child nodes", False)

      ' ChildNodes includes every kind of child, not just elements. A comment or CDATA section
      ' between elements has a name such as #comment that contains no underscore, so it fails the
      ' Table_Field check below and stops the whole document. Elements are handled strictly in
      ' document order, and each one goes to its Parse routine before any Process call runs.
      For Each xmlNode In xmlRootNode.ChildNodes

        ' An exception raised while handling one element is caught here, but it still ends
        ' processing for the whole document at that element. Elements after it are never parsed.
        Try

          'Extract the Table_Field Combination
          astrTableFieldName = xmlNode.Name.Split("_"c)

          'Make sure the table name is valid
          If UBound(astrTableFieldName) <> 1 Then

            'Invalid name
            mblnError = True
            ' A UBound of 1 means exactly two pieces. For example, JobDat_PartNo splits into
            ' JobDat and PartNo and passes. PartNo alone gives UBound 0 and Job_Dat_PartNo gives
            ' UBound 2, so both are rejected here. A leading underscore, as in _PartNo, still
            ' gives two pieces, and the empty table part then falls to the unsupported-table
            ' branch.
            mstrErrorReason = _
            "The node name is not in the format Table_Field!" & vbCrLf & _
              "Name='" & xmlNode.Name & "'" & vbCrLf & _
                FormatXml(xmlNode)
            meStatusCode = StatusCodes.scInvalidElementName
            Return False

          Else

            ' Only the table part is upper-cased, for the Select below. The field part reaches the
            ' Parse routine exactly as written in the element name, so any case handling of field
            ' names is left to those routines.
            strTableName = astrTableFieldName(0)
            strFieldName = astrTableFieldName(1)

            'Log child node
            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Node Retrieved: " & FormatXml(xmlNode), False)

            'Process each node by table
            Select Case strTableName.ToUpper

              ' The table Select is independent of the SubType check: a document with
              ' SubType="PartDat" may still carry JobDat_ or TestGrp_ elements, and each one is
              ' dispatched here. Each Parse routine receives the field name and the whole element.
              ' No result is read back here, so a Parse problem can surface only as an exception
              ' caught below or through mblnError, which is tested after the loop.
              Case "COINF" 'COInf is the root table

                Me.ParseCoInf(strFieldName, xmlNode)

              Case "DIVINF"
                Me.ParseDivInf(strFieldName, xmlNode)
              Case "SITEINF"
                Me.ParseSiteInf(strFieldName, xmlNode)
              Case "DEPTINF"
                Me.ParseDeptInf(strFieldName, xmlNode)
              Case "EMPLINF"
                Me.ParseEmplInf(strFieldName, xmlNode)
              Case "AREAINF"
                Me.ParseAreaInf(strFieldName, xmlNode)
              Case "PRCSUNT"
                Me.ParsePrcsUnt(strFieldName, xmlNode)
              Case "UNITTYP"
                Me.ParseUnitTyp(strFieldName, xmlNode)

              Case "TESTGRP"
                Me.ParseTestGrp(strFieldName, xmlNode)

              Case "SHFTGRP"
                Me.ParseShftGrp(strFieldName, xmlNode)
              Case "SHFTDAT"
                Me.ParseShftDat(strFieldName, xmlNode)

              Case "PRCSGRP"
                Me.ParsePrcsGrp(strFieldName, xmlNode)

              Case "PARTGRP"
                Me.ParsePartGrp(strFieldName, xmlNode)

              Case "MEASTYP"
                Me.ParseMeasTyp(strFieldName, xmlNode)

              Case "JOBGRP"
                Me.ParseJobGrp(strFieldName, xmlNode)

              Case "DESCGRP"
                Me.ParseDescGrp(strFieldName, xmlNode)
              Case "DESCDAT"
                Me.ParseDescDat(strFieldName, xmlNode)

              Case "DEFGRP"
                Me.ParseDefGrp(strFieldName, xmlNode)

              Case "TESTDAT"
                Me.ParseTestDat(strFieldName, xmlNode)

              Case "DEFDAT"
                Me.ParseDefDat(strFieldName, xmlNode)

              Case "JOBDAT"
                Me.ParseJobDat(strFieldName, xmlNode)
              Case "JOBDSC"
                Me.ParseJobDsc(strFieldName, xmlNode)

              Case "PARTDAT"
                Me.ParsePartDat(strFieldName, xmlNode)

              Case "JOBSUM"
                Me.ParseJobSum(strFieldName, xmlNode)

              Case "DEFOPP"
                Me.ParseDefOpp(strFieldName, xmlNode)

              Case "PARTSN"
                Me.ParsePartSn(strFieldName, xmlNode)

              Case "CACGRP"
                Me.ParseCacGrp(strFieldName, xmlNode)
              Case "CACDAT"
                Me.ParseCacDat(strFieldName, xmlNode)

              Case "PRCSDAT"
                Me.ParsePrcsDat(strFieldName, xmlNode)

              Case "CTRLLIM"
                Me.ParseCtrlLim(strFieldName, xmlNode)

              Case "SPCMAIL"
                Me.ParseSpcMail(strFieldName, xmlNode)

              Case "ACCGRP"
                Me.ParseAccGrp(strFieldName, xmlNode)
              Case "ACCLINK"
                Me.ParseAccLink(strFieldName, xmlNode)
              Case "ACCDAT"
                Me.ParseAccDat(strFieldName, xmlNode)

              Case "PARTLOT"
                Me.ParsePartLot(strFieldName, xmlNode)

              Case "LOTSUM"
                Me.ParseLotSum(strFieldName, xmlNode)

              ' The four JobOp tables share a prefix but each Case matches a whole name, so an
              ' element such as JobOpPrcs_X never reaches the JOBOP case.
              Case "JOBOP"
                Me.ParseJobOp(strFieldName, xmlNode)
              Case "JOBOPPRCS"
                Me.ParseJobOpPrcs(strFieldName, xmlNode)
              Case "JOBOPLOT"
                Me.ParseJobOpLot(strFieldName, xmlNode)
              Case "JOBOPDSC"
                Me.ParseJobOpDsc(strFieldName, xmlNode)

              Case "PARTREV"
                Me.ParsePartRev(strFieldName, xmlNode)

              Case "LIMTYP"
                Me.ParseLimTyp(strFieldName, xmlNode)

              Case "SPECLIM"
                Me.ParseSpecLim(strFieldName, xmlNode)

              Case "NETINF"
                Me.ParseNetInf(strFieldName, xmlNode)
              Case "WKSTINF"
                Me.ParseWkstInf(strFieldName, xmlNode)

              Case "NCCLIM"
                Me.ParseNccLim(strFieldName, xmlNode)

              ' As with the JobOp group, PRCSSTATEDEF and PRCSSTATELOG are matched as complete
              ' names, so each goes only to its own Parse routine.
              Case "PRCSSTATEDEF"
                Me.ParsePrcsStateDef(strFieldName, xmlNode)
              Case "PRCSSTATELOG"
                Me.ParsePrcsStateLog(strFieldName, xmlNode)

              Case "DETLIM"
                Me.ParseDetLim(strFieldName, xmlNode)

              Case Else
                ' An unknown table name ends the document at this element. The message names the
                ' table but does not embed the element's XML. DisposeDatabaseObjects(True) runs
                ' before the return, and elements after this one are never dispatched.
                mblnError = True
                mstrErrorReason = "UDI Document references unsupported Table!" & vbCrLf & _
                                  "Table='" & strTableName & "'"

                Me.DisposeDatabaseObjects(True)

                meStatusCode = StatusCodes.scUnsupportedTable

                Return False

            End Select

          End If

        Catch Err As Exception
          ' Only the exception's message is kept, with the generic scProcessingException status,
          ' and the reason does not name the element. When the exception comes from a Parse
          ' routine, the Node Retrieved log entry written just before it identifies which element
          ' was being handled.
          mblnError = True
          mstrErrorReason = "Unable to process UDI node!" & vbCrLf & Err.Message
          Me.DisposeDatabaseObjects(True)
          meStatusCode = StatusCodes.scProcessingException
          Return False
        End Try


      Next xmlNode

      ' Every error path earlier in this method returns at once. mblnError can therefore be True
      ' here only if ProcessUser or a Parse routine set it without throwing. Those routines may
      ' leave mstrErrorReason empty, which is why the fallback text below exists.
      If mblnError Then

        'Dispose of any 
        'database objects that may be 
        'holding live connections and open recordsets
        If mstrErrorReason.Length = 0 Then mstrErrorReason = "Errors Present during Parsing"

        Me.DisposeDatabaseObjects(True)

        ' scParsingError marks problems found while reading elements, separate from the
        ' scProcessingException used for exceptions. mblnRetryDocument is left as it stands, False
        ' since the top of the call unless a called routine changed it.
        meStatusCode = StatusCodes.scParsingError
        Return False

      End If

      ' The processors run in one fixed order inside a single If/ElseIf chain. A processor is
      ' called only if every processor before it returned True, and the first False skips all the
      ' rest. For example, if SiteInf fails, DeptInf through DetLim are never called for this
      ' document. Every call also receives the same trailing arguments: mblnUpdateFields,
      ' strSubType, moiiaUser and the two document dates.
      Try

        'Create the message buffer and clear the retry document flag
        sbMessage = New System.Text.StringBuilder
        ' Retry is cleared again because on this path the only way back to True is the failing
        ' processor's own RetryDocument value. At most one processor can fail per call, so at most
        ' one line is ever appended to sbMessage.
        mblnRetryDocument = False

        'Dispense the values
        If Not moUDICoInf.Process(moEventLogger, _
                                  moDatabase, _
                                  moiiaCoInf, _
                                  mblnUpdateFields, _
                                  strSubType, _
                              moiiaUser, _
                                  dtmDocumentCreationTime, _
                                  dtmDocumentEditTime) _
              Then

          ' Ordering rule for the whole chain: each processor gets its own moiia field first, then
          ' the moiia fields of other tables, and every one of those belongs to a processor
          ' earlier in the chain. CoInf heads the chain and receives none. When adding or moving a
          ' call, keep it after every processor whose moiia field it takes.
          mblnError = True
          If moUDICoInf.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("CoInf " & moUDICoInf.ErrorMessage & _
                               " [Retry:" & moUDICoInf.RetryDocument.ToString & "] " & _
                               "Subtype: '" & strSubType & "'" & vbCrLf)

          ' The failing processor's StatusCode becomes this method's status. If that processor
          ' reports scNone, the check after the chain replaces it with scProcessingException.
          meStatusCode = moUDICoInf.StatusCode

        ElseIf Not moUDIDivInf.Process(moEventLogger, _
                                       moDatabase, _
                                       moiiaDivInf, _
                                       moiiaCoInf, _
                                       mblnUpdateFields, _
                                       strSubType, _
                                       moiiaUser, _
                                       dtmDocumentCreationTime, _
                                       dtmDocumentEditTime) _
            Then

          ' DivInf is handed CoInf's field, so it has to stay after CoInf.
          mblnError = True
          If moUDIDivInf.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("DivInf " & moUDIDivInf.ErrorMessage & _
                              " [Retry:" & moUDIDivInf.RetryDocument.ToString & "] " & _
                              "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIDivInf.StatusCode

        ElseIf Not moUDISiteInf.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaSiteInf, _
                                        moiiaDivInf, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
             Then

          ' SiteInf takes DivInf's field. JobDat and PartLot later take SiteInf's own field.
          mblnError = True
          If moUDISiteInf.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("SiteInf " & moUDISiteInf.ErrorMessage & _
                           " [Retry:" & moUDISiteInf.RetryDocument.ToString & "] " & _
                           "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDISiteInf.StatusCode


        ElseIf Not moUDIDeptInf.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaDeptInf, _
                                        moiiaSiteInf, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' DeptInf takes SiteInf's field, and both EmplInf and AreaInf later take DeptInf's.
          mblnError = True
          If moUDIDeptInf.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("DeptInf " & moUDIDeptInf.ErrorMessage & _
                          " [Retry:" & moUDIDeptInf.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIDeptInf.StatusCode

        ElseIf Not moUDIEmplInf.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaEmplInf, _
                                        moiiaDeptInf, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' EmplInf takes DeptInf's field. SpcMail, near the end of the chain, is the only later
          ' call that receives EmplInf's field.
          mblnError = True
          If moUDIEmplInf.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("EmplInf " & moUDIEmplInf.ErrorMessage & _
                          " [Retry:" & moUDIEmplInf.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIEmplInf.StatusCode
        ElseIf Not moUDIAreaInf.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaAreaInf, _
                                        moiiaDeptInf, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' AreaInf takes DeptInf's field, not EmplInf's, so nothing in these arguments fixes its
          ' position relative to EmplInf. It must only stay before PrcsUnt.
          mblnError = True
          If moUDIAreaInf.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("AreaInf " & moUDIAreaInf.ErrorMessage & _
                          " [Retry:" & moUDIAreaInf.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIAreaInf.StatusCode

        ElseIf Not moUDIPrcsUnt.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaPrcsUnt, _
                                        moiiaAreaInf, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' PrcsUnt takes AreaInf's field, and its own field later goes to PrcsDat.
          mblnError = True
          If moUDIPrcsUnt.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("PrcsUnt " & moUDIPrcsUnt.ErrorMessage & _
                          " [Retry:" & moUDIPrcsUnt.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIPrcsUnt.StatusCode

        ElseIf Not moUDIUnitTyp.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaUnitTyp, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' UnitTyp receives no other table's field. It must stay before TestDat and PartLot,
          ' which both take it.
          mblnError = True
          If moUDIUnitTyp.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("UnitTyp " & moUDIUnitTyp.ErrorMessage & _
                          " [Retry:" & moUDIUnitTyp.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIUnitTyp.StatusCode

        ElseIf Not moUDITestGrp.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaTestGrp, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' TestGrp takes no other table's field. TestDat, SpcMail and AccLink take TestGrp's
          ' field later in the chain.
          mblnError = True
          If moUDITestGrp.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("TestGrp " & moUDITestGrp.ErrorMessage & _
                          " [Retry:" & moUDITestGrp.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDITestGrp.StatusCode

        ElseIf Not moUDIShftGrp.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaShftGrp, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' ShftGrp takes no other table's field, and ShftDat right after it is the only call that
          ' receives it.
          mblnError = True
          If moUDIShftGrp.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("ShftGrp " & moUDIShftGrp.ErrorMessage & _
                          " [Retry:" & moUDIShftGrp.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIShftGrp.StatusCode

        ElseIf Not moUDIShftDat.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaShftDat, _
                                        moiiaShftGrp, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' ShftDat takes ShftGrp's field. No later call takes ShftDat's own field.
          mblnError = True
          If moUDIShftDat.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("ShftDat " & moUDIShftDat.ErrorMessage & _
                          " [Retry:" & moUDIShftDat.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIShftDat.StatusCode


        ElseIf Not moUDIPrcsGrp.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaPrcsGrp, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' PrcsGrp takes no other table's field. PrcsDat, SpcMail and AccLink receive it later.
          mblnError = True
          If moUDIPrcsGrp.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("PrcsGrp " & moUDIPrcsGrp.ErrorMessage & _
                          " [Retry:" & moUDIPrcsGrp.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIPrcsGrp.StatusCode


        ElseIf Not moUDIPartGrp.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaPartGrp, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' PartGrp takes no other table's field. PartDat, SpcMail and AccLink receive it later.
          mblnError = True
          If moUDIPartGrp.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("PartGrp " & moUDIPartGrp.ErrorMessage & _
                          " [Retry:" & moUDIPartGrp.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIPartGrp.StatusCode

        ElseIf Not moUDIMeasTyp.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaMeasTyp, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' MeasTyp takes no other table's field, and only TestDat receives it later.
          mblnError = True
          If moUDIMeasTyp.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("MeasTyp " & moUDIMeasTyp.ErrorMessage & _
                          " [Retry:" & moUDIMeasTyp.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIMeasTyp.StatusCode


        ElseIf Not moUDIJobGrp.Process(moEventLogger, _
                                       moDatabase, _
                                       moiiaJobGrp, _
                                       mblnUpdateFields, _
                                       strSubType, _
                                       moiiaUser, _
                                       dtmDocumentCreationTime, _
                                       dtmDocumentEditTime) _
            Then

          ' JobGrp takes no other table's field, and only JobDat receives it later.
          mblnError = True
          If moUDIJobGrp.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("JobGrp " & moUDIJobGrp.ErrorMessage & _
                          " [Retry:" & moUDIJobGrp.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIJobGrp.StatusCode


        ElseIf Not moUDIDescGrp.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaDescGrp, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' DescGrp takes no other table's field, and DescDat right after it receives it.
          mblnError = True
          If moUDIDescGrp.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("DescGrp " & moUDIDescGrp.ErrorMessage & _
                          " [Retry:" & moUDIDescGrp.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIDescGrp.StatusCode

        ElseIf Not moUDIDescDat.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaDescDat, _
                                        moiiaDescGrp, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' DescDat takes DescGrp's field. JobDsc and JobOpDsc later receive DescDat's own field.
          mblnError = True
          If moUDIDescDat.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("DescDat " & moUDIDescDat.ErrorMessage & _
                          " [Retry:" & moUDIDescDat.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIDescDat.StatusCode


        ElseIf Not moUDIDefGrp.Process(moEventLogger, _
                                       moDatabase, _
                                       moiiaDefGrp, _
                                       mblnUpdateFields, _
                                       strSubType, _
                                       moiiaUser, _
                                       dtmDocumentCreationTime, _
                                       dtmDocumentEditTime) _
            Then

          ' DefGrp takes no other table's field. It must precede both TestDat and DefDat, which
          ' receive it.
          mblnError = True
          If moUDIDefGrp.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("DefGrp " & moUDIDefGrp.ErrorMessage & _
                          " [Retry:" & moUDIDefGrp.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIDefGrp.StatusCode

        ElseIf Not moUDITestDat.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaTestDat, _
                                        moiiaTestGrp, _
                                        moiiaMeasTyp, _
                                        moiiaUnitTyp, _
                                        moiiaDefGrp, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' TestDat takes four earlier fields: TestGrp, MeasTyp, UnitTyp and DefGrp. In turn,
          ' JobSum, DefOpp, CtrlLim, SpcMail, AccLink, LotSum, SpecLim, NccLim and DetLim all take
          ' TestDat's field, so it has to stay ahead of all of them.
          mblnError = True
          If moUDITestDat.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("TestDat " & moUDITestDat.ErrorMessage & _
                          " [Retry:" & moUDITestDat.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDITestDat.StatusCode


        ElseIf Not moUDIDefDat.Process(moEventLogger, _
                                       moDatabase, _
                                       moiiaDefDat, _
                                       moiiaDefGrp, _
                                       mblnUpdateFields, _
                                       strSubType, _
                                       moiiaUser, _
                                       dtmDocumentCreationTime, _
                                       dtmDocumentEditTime) _
            Then

          ' DefDat takes DefGrp's field. No later call takes DefDat's own field.
          mblnError = True
          If moUDIDefDat.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("DefDat " & moUDIDefDat.ErrorMessage & _
                          " [Retry:" & moUDIDefDat.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIDefDat.StatusCode


        ElseIf Not moUDIJobDat.Process(moEventLogger, _
                                       moDatabase, _
                                       moiiaJobDat, _
                                       moiiaSiteInf, _
                                       moiiaJobGrp, _
                                       mblnUpdateFields, _
                                       strSubType, _
                                       moiiaUser, _
                                       dtmDocumentCreationTime, _
                                       dtmDocumentEditTime) _
            Then

          ' JobDat takes SiteInf's and JobGrp's fields. JobDsc, JobSum, JobOp, SpecLim and NccLim
          ' take JobDat's field later.
          mblnError = True
          If moUDIJobDat.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("JobDat " & moUDIJobDat.ErrorMessage & _
                          " [Retry:" & moUDIJobDat.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIJobDat.StatusCode


        ElseIf Not moUDIJobDsc.Process(moEventLogger, _
                                       moDatabase, _
                                       moiiaJobDsc, _
                                       moiiaJobDat, _
                                       moiiaDescDat, _
                                       mblnUpdateFields, _
                                       strSubType, _
                                       moiiaUser, _
                                       dtmDocumentCreationTime, _
                                       dtmDocumentEditTime) _
            Then

          ' JobDsc takes JobDat's and DescDat's fields, so it must follow both.
          mblnError = True
          If moUDIJobDsc.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("JobDsc " & moUDIJobDsc.ErrorMessage & _
                          " [Retry:" & moUDIJobDsc.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIJobDsc.StatusCode


        ElseIf Not moUDIPartDat.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaPartDat, _
                                        moiiaDivInf, _
                                        moiiaPartGrp, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' PartDat takes DivInf's field, not SiteInf's, along with PartGrp's. Many later calls
          ' take PartDat's field, from JobSum through DetLim.
          mblnError = True
          If moUDIPartDat.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("PartDat " & moUDIPartDat.ErrorMessage & _
                          " [Retry:" & moUDIPartDat.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIPartDat.StatusCode

        ElseIf Not moUDIJobSum.Process(moEventLogger, _
                                       moDatabase, _
                                       moiiaJobSum, _
                                       moiiaJobDat, _
                                       moiiaPartDat, _
                                       moiiaTestDat, _
                                       mblnUpdateFields, _
                                       strSubType, _
                                       moiiaUser, _
                                       dtmDocumentCreationTime, _
                                       dtmDocumentEditTime) _
            Then

          ' JobSum takes JobDat's, PartDat's and TestDat's fields, so it sits after all three.
          mblnError = True
          If moUDIJobSum.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("JobSum " & moUDIJobSum.ErrorMessage & _
                          " [Retry:" & moUDIJobSum.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIJobSum.StatusCode

        ElseIf Not moUDIDefOpp.Process(moEventLogger, _
                                       moDatabase, _
                                       moiiaDefOpp, _
                                       moiiaPartDat, _
                                       moiiaTestDat, _
                                       mblnUpdateFields, _
                                       strSubType, _
                                       moiiaUser, _
                                       dtmDocumentCreationTime, _
                                       dtmDocumentEditTime) _
            Then

          ' DefOpp takes PartDat's and TestDat's fields.
          mblnError = True
          If moUDIDefOpp.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("DefOpp " & moUDIDefOpp.ErrorMessage & _
                          " [Retry:" & moUDIDefOpp.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIDefOpp.StatusCode


        ElseIf Not moUDIPartSn.Process(moEventLogger, _
                                       moDatabase, _
                                       moiiaPartSn, _
                                       moiiaPartDat, _
                                       mblnUpdateFields, _
                                       strSubType, _
                                       moiiaUser, _
                                       dtmDocumentCreationTime, _
                                       dtmDocumentEditTime) _
            Then

          ' PartSn takes only PartDat's field, besides its own.
          mblnError = True
          If moUDIPartSn.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("PartSn " & moUDIPartSn.ErrorMessage & _
                          " [Retry:" & moUDIPartSn.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIPartSn.StatusCode


        ElseIf Not moUDICacGrp.Process(moEventLogger, _
                                       moDatabase, _
                                       moiiaCacGrp, _
                                       mblnUpdateFields, _
                                       strSubType, _
                                       moiiaUser, _
                                       dtmDocumentCreationTime, _
                                       dtmDocumentEditTime) _
              Then

          ' CacGrp takes no other table's field. CacDat and AccDat both receive it later.
          mblnError = True
          If moUDICacGrp.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("CacGrp " & moUDICacGrp.ErrorMessage & _
                          " [Retry:" & moUDICacGrp.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDICacGrp.StatusCode

        ElseIf Not moUDICacDat.Process(moEventLogger, _
                                       moDatabase, _
                                       moiiaCacDat, _
                                       moiiaCacGrp, _
                                       mblnUpdateFields, _
                                       strSubType, _
                                       moiiaUser, _
                                       dtmDocumentCreationTime, _
                                       dtmDocumentEditTime) _
            Then

          ' CacDat takes CacGrp's field. No later call takes CacDat's own field.
          mblnError = True
          If moUDICacDat.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("CacDat " & moUDICacDat.ErrorMessage & _
                          " [Retry:" & moUDICacDat.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDICacDat.StatusCode


        ElseIf Not moUDIPrcsDat.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaPrcsDat, _
                                        moiiaPrcsUnt, _
                                        moiiaPrcsGrp, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' PrcsDat takes PrcsUnt's and PrcsGrp's fields. Its own field is later passed to
          ' CtrlLim, SpcMail, AccLink, PartLot, JobOpPrcs, SpecLim, NccLim and PrcsStateLog.
          mblnError = True
          If moUDIPrcsDat.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("PrcsDat " & moUDIPrcsDat.ErrorMessage & _
                          " [Retry:" & moUDIPrcsDat.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIPrcsDat.StatusCode


        ElseIf Not moUDICtrlLim.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaCtrlLim, _
                                        moiiaPartDat, _
                                        moiiaPrcsDat, _
                                        moiiaTestDat, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' CtrlLim takes PartDat's, PrcsDat's and TestDat's fields.
          mblnError = True
          If moUDICtrlLim.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("CtrlLim " & moUDICtrlLim.ErrorMessage & _
                          " [Retry:" & moUDICtrlLim.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDICtrlLim.StatusCode

        ElseIf Not moUDISpcMail.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaSpcMail, _
                                        moiiaPartGrp, _
                                        moiiaPartDat, _
                                        moiiaPrcsGrp, _
                                        moiiaPrcsDat, _
                                        moiiaTestGrp, _
                                        moiiaTestDat, _
                                        moiiaEmplInf, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' SpcMail takes seven earlier fields: PartGrp, PartDat, PrcsGrp, PrcsDat, TestGrp,
          ' TestDat and EmplInf. It reaches the farthest back of any call in the chain, since
          ' EmplInf comes from the first group.
          mblnError = True
          If moUDISpcMail.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("SpcMail " & moUDISpcMail.ErrorMessage & _
                          " [Retry:" & moUDISpcMail.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDISpcMail.StatusCode

        ElseIf Not moUDIAccGrp.Process(moEventLogger, _
                                       moDatabase, _
                                       moiiaAccGrp, _
                                       mblnUpdateFields, _
                                       strSubType, _
                                       moiiaUser, _
                                       dtmDocumentCreationTime, _
                                       dtmDocumentEditTime) _
            Then

          ' AccGrp takes no other table's field. AccLink and AccDat right after it both receive
          ' it.
          mblnError = True
          If moUDIAccGrp.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("AccGrp " & moUDIAccGrp.ErrorMessage & _
                          " [Retry:" & moUDIAccGrp.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIAccGrp.StatusCode
        ElseIf Not moUDIAccLink.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaAccLink, _
                                        moiiaPartGrp, _
                                        moiiaPartDat, _
                                        moiiaPrcsGrp, _
                                        moiiaPrcsDat, _
                                        moiiaTestGrp, _
                                        moiiaTestDat, _
                                        moiiaAccGrp, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' AccLink takes the same six part, process and test fields as SpcMail, in the same
          ' order, and then AccGrp's field in place of EmplInf's.
          mblnError = True
          If moUDIAccLink.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("AccLink " & moUDIAccLink.ErrorMessage & _
                          " [Retry:" & moUDIAccLink.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIAccLink.StatusCode

        ElseIf Not moUDIAccDat.Process(moEventLogger, _
                                       moDatabase, _
                                       moiiaAccDat, _
                                       moiiaAccGrp, _
                                       moiiaCacGrp, _
                                       mblnUpdateFields, _
                                       strSubType, _
                                       moiiaUser, _
                                       dtmDocumentCreationTime, _
                                       dtmDocumentEditTime) _
            Then

          ' AccDat takes AccGrp's and CacGrp's fields.
          mblnError = True
          If moUDIAccDat.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("AccDat " & moUDIAccDat.ErrorMessage & _
                          " [Retry:" & moUDIAccDat.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIAccDat.StatusCode


        ElseIf Not moUDIPartLot.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaPartLot, _
                                        moiiaSiteInf, _
                                        moiiaPartDat, _
                                        moiiaPrcsDat, _
                                        moiiaUnitTyp, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' PartLot takes SiteInf's, PartDat's, PrcsDat's and UnitTyp's fields. LotSum, JobOpLot,
          ' SpecLim and NccLim later receive PartLot's own field.
          mblnError = True
          If moUDIPartLot.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("PartLot " & moUDIPartLot.ErrorMessage & _
                          " [Retry:" & moUDIPartLot.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIPartLot.StatusCode


        ElseIf Not moUDILotSum.Process(moEventLogger, _
                                       moDatabase, _
                                       moiiaLotSum, _
                                       moiiaPartLot, _
                                       moiiaTestDat, _
                                       mblnUpdateFields, _
                                       strSubType, _
                                       moiiaUser, _
                                       dtmDocumentCreationTime, _
                                       dtmDocumentEditTime) _
            Then

          ' LotSum takes PartLot's and TestDat's fields.
          mblnError = True
          If moUDILotSum.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("LotSum " & moUDILotSum.ErrorMessage & _
                          " [Retry:" & moUDILotSum.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDILotSum.StatusCode


        ElseIf Not moUDIJobOp.Process(moEventLogger, _
                                      moDatabase, _
                                      moiiaJobOp, _
                                      moiiaJobDat, _
                                      moiiaPartDat, _
                                      mblnUpdateFields, _
                                      strSubType, _
                                      moiiaUser, _
                                      dtmDocumentCreationTime, _
                                      dtmDocumentEditTime) _
            Then

          ' JobOp takes JobDat's and PartDat's fields. The three JobOp calls that follow all
          ' receive JobOp's own field, so it has to come before them.
          mblnError = True
          If moUDIJobOp.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("JobOp " & moUDIJobOp.ErrorMessage & _
                          " [Retry:" & moUDIJobOp.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIJobOp.StatusCode


        ElseIf Not moUDIJobOpPrcs.Process(moEventLogger, _
                                          moDatabase, _
                                          moiiaJobOpPrcs, _
                                          moiiaJobOp, _
                                          moiiaPrcsDat, _
                                          mblnUpdateFields, _
                                          strSubType, _
                                          moiiaUser, _
                                          dtmDocumentCreationTime, _
                                          dtmDocumentEditTime) _
            Then

          ' JobOpPrcs takes JobOp's and PrcsDat's fields.
          mblnError = True
          If moUDIJobOpPrcs.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("JobOpPrcs " & moUDIJobOpPrcs.ErrorMessage & _
                          " [Retry:" & moUDIJobOpPrcs.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIJobOpPrcs.StatusCode


        ElseIf Not moUDIJobOpLot.Process(moEventLogger, _
                                         moDatabase, _
                                         moiiaJobOpLot, _
                                         moiiaJobOp, _
                                         moiiaPartLot, _
                                         mblnUpdateFields, _
                                         strSubType, _
                                         moiiaUser, _
                                         dtmDocumentCreationTime, _
                                         dtmDocumentEditTime) _
            Then

          ' JobOpLot takes JobOp's and PartLot's fields.
          mblnError = True
          If moUDIJobOpLot.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("JobOpLot " & moUDIJobOpLot.ErrorMessage & _
                          " [Retry:" & moUDIJobOpLot.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIJobOpLot.StatusCode


        ElseIf Not moUDIJobOpDsc.Process(moEventLogger, _
                                         moDatabase, _
                                         moiiaJobOpDsc, _
                                         moiiaJobOp, _
                                         moiiaDescDat, _
                                         mblnUpdateFields, _
                                         strSubType, _
                                         moiiaUser, _
                                         dtmDocumentCreationTime, _
                                         dtmDocumentEditTime) _
            Then

          ' JobOpDsc takes JobOp's and DescDat's fields.
          mblnError = True
          If moUDIJobOpDsc.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("JobOpDsc " & moUDIJobOpDsc.ErrorMessage & _
                          " [Retry:" & moUDIJobOpDsc.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIJobOpDsc.StatusCode


        ElseIf Not moUDIPartRev.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaPartRev, _
                                        moiiaPartDat, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' PartRev takes PartDat's field. SpecLim and NccLim later receive PartRev's own field.
          mblnError = True
          If moUDIPartRev.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("PartRev " & moUDIPartRev.ErrorMessage & _
                          " [Retry:" & moUDIPartRev.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIPartRev.StatusCode


        ElseIf Not moUDILimTyp.Process(moEventLogger, _
                                       moDatabase, _
                                       moiiaLimTyp, _
                                       mblnUpdateFields, _
                                       strSubType, _
                                       moiiaUser, _
                                       dtmDocumentCreationTime, _
                                       dtmDocumentEditTime) _
            Then

          ' LimTyp takes no other table's field. It must stay before SpecLim and NccLim, which
          ' both receive it.
          mblnError = True
          If moUDILimTyp.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("LimTyp " & moUDILimTyp.ErrorMessage & _
                          " [Retry:" & moUDILimTyp.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDILimTyp.StatusCode


        ElseIf Not moUDISpecLim.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaSpecLim, _
                                        moiiaPartDat, _
                                        moiiaTestDat, _
                                        moiiaPartRev, _
                                        moiiaPrcsDat, _
                                        moiiaJobDat, _
                                        moiiaPartLot, _
                                        moiiaLimTyp, _
                                        mblnUpdateFields, _
                                        mintEFlagMask, _
                                        mintEFlagBits, _
                                        mintAFlagMask, _
                                        mintAFlagBits, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' SpecLim takes seven earlier fields: PartDat, TestDat, PartRev, PrcsDat, JobDat,
          ' PartLot and LimTyp. It is the only processor that also receives the four flag fields,
          ' which were zeroed when the lock was taken.
          mblnError = True
          If moUDISpecLim.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("SpecLim " & moUDISpecLim.ErrorMessage & _
                          " [Retry:" & moUDISpecLim.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDISpecLim.StatusCode

        ElseIf Not moUDINetInf.Process(moEventLogger, _
                                       moDatabase, _
                                       moiiaNetInf, _
                                       mblnUpdateFields, _
                                       strSubType, _
                                       moiiaUser, _
                                       dtmDocumentCreationTime, _
                                       dtmDocumentEditTime) _
            Then

          ' NetInf takes no other table's field, and WkstInf right after it receives it.
          mblnError = True
          If moUDINetInf.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("NetInf " & moUDINetInf.ErrorMessage & _
                          " [Retry:" & moUDINetInf.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDINetInf.StatusCode

        ElseIf Not moUDIWkstInf.Process(moEventLogger, _
                                        moDatabase, _
                                        moiiaWkstInf, _
                                        moiiaNetInf, _
                                        mblnUpdateFields, _
                                        strSubType, _
                                        moiiaUser, _
                                        dtmDocumentCreationTime, _
                                        dtmDocumentEditTime) _
            Then

          ' WkstInf takes NetInf's field. PrcsStateLog later receives WkstInf's own field.
          mblnError = True
          If moUDIWkstInf.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("WkstInf " & moUDIWkstInf.ErrorMessage & _
                          " [Retry:" & moUDIWkstInf.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIWkstInf.StatusCode


        ElseIf Not moUDINccLim.Process(moEventLogger, _
                                       moDatabase, _
                                       moiiaNccLim, _
                                       moiiaPartDat, _
                                       moiiaTestDat, _
                                       moiiaPartRev, _
                                       moiiaPrcsDat, _
                                       moiiaJobDat, _
                                       moiiaPartLot, _
                                       moiiaLimTyp, _
                                       mblnUpdateFields, _
                                       strSubType, _
                                       moiiaUser, _
                                       dtmDocumentCreationTime, _
                                       dtmDocumentEditTime) _
            Then

          ' NccLim takes the same seven moiia fields as SpecLim, in the same order, but none of
          ' the flag fields.
          mblnError = True
          If moUDINccLim.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("NccLim " & moUDINccLim.ErrorMessage & _
                          " [Retry:" & moUDINccLim.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDINccLim.StatusCode

        ElseIf Not moUDIPrcsStateDef.Process(moEventLogger, _
                                              moDatabase, _
                                              moiiaPrcsStateDef, _
                                              mblnUpdateFields, _
                                              strSubType, _
                                              moiiaUser, _
                                              dtmDocumentCreationTime, _
                                              dtmDocumentEditTime) _
            Then

          ' PrcsStateDef takes no other table's field. PrcsStateLog, the next call, receives it.
          mblnError = True
          If moUDIPrcsStateDef.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("PrcsStateDef " & moUDIPrcsStateDef.ErrorMessage & _
                          " [Retry:" & moUDIPrcsStateDef.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIPrcsStateDef.StatusCode


        ElseIf Not moUDIPrcsStateLog.Process(moEventLogger, _
                                             moDatabase, _
                                             moiiaPrcsStateLog, _
                                             moiiaPrcsDat, _
                                             moiiaPrcsStateDef, _
                                             moiiaPartDat, _
                                             moiiaWkstInf, _
                                             mblnUpdateFields, _
                                             strSubType, _
                                             moiiaUser, _
                                             dtmDocumentCreationTime, _
                                             dtmDocumentEditTime) _
              Then

          ' PrcsStateLog takes PrcsDat's, PrcsStateDef's, PartDat's and WkstInf's fields.
          mblnError = True
          If moUDIPrcsStateLog.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("PrcsStateLog " & moUDIPrcsStateLog.ErrorMessage & _
                          " [Retry:" & moUDIPrcsStateLog.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIPrcsStateLog.StatusCode


        ElseIf Not moUDIDetLim.Process(moEventLogger, _
                                       moDatabase, _
                                       moiiaDetLim, _
                                       moiiaPartDat, _
                                       moiiaTestDat, _
                                       mblnUpdateFields, _
                                       strSubType, _
                                       moiiaUser, _
                                       dtmDocumentCreationTime, _
                                       dtmDocumentEditTime) _
            Then

          ' DetLim takes PartDat's and TestDat's fields. As the last call, it runs only when every
          ' earlier processor succeeded.
          mblnError = True
          If moUDIDetLim.RetryDocument Then mblnRetryDocument = True
          sbMessage.Append("DetLim " & moUDIDetLim.ErrorMessage & _
                          " [Retry:" & moUDIDetLim.RetryDocument.ToString & "] " & _
                          "Subtype: '" & strSubType & "'" & vbCrLf)

          meStatusCode = moUDIDetLim.StatusCode

        End If

        ' Parse errors have already returned above. Reaching here with mblnError True therefore
        ' means exactly one processor in the chain returned False.
        If mblnError Then

          ' The reason becomes the single processor line (its name, ErrorMessage, retry value and
          ' the subtype) followed by the formatted root element. This replaces any text a Parse
          ' routine or ProcessUser may have left in mstrErrorReason.
          If Not sbMessage Is Nothing Then _
            mstrErrorReason = sbMessage.ToString & vbCrLf & "Document:" & vbCrLf & FormatXml(xmlRootNode)

          ' A processor that fails without setting its own StatusCode would otherwise leave
          ' scNone, which reads as no error. Substituting scProcessingException gives every False
          ' return from the chain a status other than scNone.
          If meStatusCode = StatusCodes.scNone Then _
           meStatusCode = StatusCodes.scProcessingException

          'Dispose of any 
          'database objects that may be 
          'holding live connections and open recordsets
          Me.DisposeDatabaseObjects(True)

          Return False

        Else

          'Okay to close everything
          Me.DisposeDatabaseObjects(True)
          ' On success the status and error fields keep the values they were reset to at the top
          ' of the call, unless ProcessUser or a Parse routine changed them.
          ' DisposeDatabaseObjects(True) runs here just as it does on the failure paths after the
          ' chain.
          Return True

        End If

      Catch Err As Exception
        ' An exception from any processor, or from building the failure text, lands here. Anything
        ' already in sbMessage is discarded and only the exception text is kept. mblnRetryDocument
        ' keeps its current value, which is True only if a processor had already failed with
        ' RetryDocument set.
        mblnError = True
        mstrErrorReason = "Error while processing parsed XML document." & vbCrLf & Err.Message

        'Dispose of any 
        'database objects that may be 
        'holding live connections and open recordsets
        Me.DisposeDatabaseObjects(True)

        ' Returning from inside the SyncLock block releases moSyncLock, as every other Return in
        ' the block does, so no exit from this method leaves the lock held.
        meStatusCode = StatusCodes.scProcessingException
        Return False
      End Try


    End SyncLock

  End Function


#End Region

#End Region

#End Region


End Class
