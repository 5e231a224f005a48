' Turns one in-memory database record into an XML record node for UDI output, with one
' CreateUDIXml overload for each of fourteen record types, so the static type of the argument
' picks the mapping. Each overload asks GetXMLHeader for a header node carrying the type name, the
' resolved user name and the creation and edit times. It then appends one child element per field
' through AddNode and writes references to other records through AddResolvedNames. The key element
' depends on the shared mblnRouteByID field. Two failure paths exist: a False from
' AddResolvedNames aborts at once, and the shared mblnFailure field is checked at the end; either
' way the caller receives Nothing instead of a partial node.
Option Compare Binary
Option Explicit On
Option Strict On

Imports System.Xml
Imports BelviMex.Interop

Partial Public Class UDIReader

    ' == class-level fields ===============================================

#Region "Build XML from Database Objects"

    ''' <summary>
    ''' Maps an AccGrp record. Only plain fields are written, so in this code the only way it
    ''' returns Nothing is mblnFailure being True once the fields are added.
    ''' </summary>
    Private Function CreateUDIXml(ByVal AccGrp As quameTo.AccGrp) As XmlNode
        With Me
            ' ResolveUserName turns the stored User value into the header's user name. Both
            ' timestamps pass through DateTime.ToLocalTime, which treats a value of Unspecified
            ' kind as UTC and returns a Local value unchanged. The key element that follows is
            ' written only while mblnRouteByID is True.
            Dim xmlRecordNode As XmlNode = .GetXMLHeader("UDI", "AccGrp", ResolveUserName(AccGrp.User), AccGrp.Crtm.ToLocalTime(), AccGrp.Edtm.ToLocalTime())

            ' Fields are populated in our UDI XSD order (not that it matters here).
            If (mblnRouteByID) Then AddNode(xmlRecordNode, "AccGrp_Acgp", AccGrp.Acgp)
            AddNode(xmlRecordNode, "AccGrp_Name", AccGrp.Name)
            AddNode(xmlRecordNode, "AccGrp_Text", AccGrp.Text)
            AddNode(xmlRecordNode, "AccGrp_Abbr", AccGrp.Abbr)
            AddNode(xmlRecordNode, "AccGrp_Fctr", AccGrp.Fctr)
            AddNode(xmlRecordNode, "AccGrp_Dsbl", AccGrp.Dsbl)

            ' The method never clears mblnFailure, so the outcome depends on the value the flag
            ' holds when this check runs, not only on the calls made above.
            If (Not mblnFailure) Then Return xmlRecordNode
        End With
        ' Reached only when mblnFailure is True. The partly built node is dropped, and the caller
        ' sees Nothing.
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps an AccLink record, which holds seven references. Each reference goes to
    ''' AddResolvedNames as a new empty object of the referenced type plus the stored reference
    ''' value. A False result abandons the record on the spot.
    ''' </summary>
    Private Function CreateUDIXml(ByVal AccLink As quameTo.AccLink) As XmlNode
        With Me
            Dim xmlRecordNode As XmlNode = .GetXMLHeader("UDI", "AccLink", ResolveUserName(AccLink.User), AccLink.Crtm.ToLocalTime(), AccLink.Edtm.ToLocalTime())

            ' Fields are populated in our UDI XSD order (not that it matters here).
            If (mblnRouteByID) Then AddNode(xmlRecordNode, "AccLink_Link", AccLink.Link)
            ' The lookups run in order. If this PartGrp lookup fails, the five after it, Flag,
            ' Dsbl and the Acgp reference are never attempted, and anything already appended is
            ' discarded with the node.
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.PartGrp, AccLink.Ptgp, False)) Then Return Nothing
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.PartDat, AccLink.Part, False)) Then Return Nothing
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.PrcsGrp, AccLink.Prgp, False)) Then Return Nothing
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.PrcsDat, AccLink.Prcs, False)) Then Return Nothing
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.TestGrp, AccLink.Tsgp, False)) Then Return Nothing
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.TestDat, AccLink.Test, False)) Then Return Nothing
            AddNode(xmlRecordNode, "AccLink_Flag", AccLink.Flag)
            AddNode(xmlRecordNode, "AccLink_Dsbl", AccLink.Dsbl)
            ' The last argument is True only for this Acgp reference and False for the six
            ' references above.
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.AccGrp, AccLink.Acgp, True)) Then Return Nothing

            If (Not mblnFailure) Then Return xmlRecordNode
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps an AccDat record. The CacGrp lookup sits between Abbr and Fctr, so if it fails, Fctr,
    ''' Dsbl and the Acgp reference are never written.
    ''' </summary>
    Private Function CreateUDIXml(ByVal AccDat As quameTo.AccDat) As XmlNode
        With Me
            Dim xmlRecordNode As XmlNode = .GetXMLHeader("UDI", "AccDat", ResolveUserName(AccDat.User), AccDat.Crtm.ToLocalTime(), AccDat.Edtm.ToLocalTime())

            ' Fields are populated in our UDI XSD order (not that it matters here).
            If (mblnRouteByID) Then AddNode(xmlRecordNode, "AccDat_Acc", AccDat.Acc)
            AddNode(xmlRecordNode, "AccDat_Name", AccDat.Name)
            AddNode(xmlRecordNode, "AccDat_Text", AccDat.Text)
            AddNode(xmlRecordNode, "AccDat_Abbr", AccDat.Abbr)
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.CacGrp, AccDat.Cagp, False)) Then Return Nothing
            AddNode(xmlRecordNode, "AccDat_Fctr", AccDat.Fctr)
            AddNode(xmlRecordNode, "AccDat_Dsbl", AccDat.Dsbl)
            ' As in AccLink, the Acgp reference comes last and is the one passed True.
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.AccGrp, AccDat.Acgp, True)) Then Return Nothing

            If (Not mblnFailure) Then Return xmlRecordNode
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps a PartLot record: five plain fields, a process reference, eleven more plain fields,
    ''' then three trailing references.
    ''' </summary>
    Private Function CreateUDIXml(ByVal PartLot As quameTo.PartLot) As XmlNode
        With Me
            Dim xmlRecordNode As XmlNode = .GetXMLHeader("UDI", "PartLot", ResolveUserName(PartLot.User), PartLot.Crtm.ToLocalTime(), PartLot.Edtm.ToLocalTime())

            ' Fields are populated in our UDI XSD order (not that it matters here).
            If (mblnRouteByID) Then AddNode(xmlRecordNode, "PartLot_Lot", PartLot.Lot)
            AddNode(xmlRecordNode, "PartLot_Name", PartLot.Name)
            AddNode(xmlRecordNode, "PartLot_Text", PartLot.Text)
            AddNode(xmlRecordNode, "PartLot_Abbr", PartLot.Abbr)
            AddNode(xmlRecordNode, "PartLot_Fctr", PartLot.Fctr)
            ' A failed PrcsDat lookup here stops everything from Size through the Part reference.
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.PrcsDat, PartLot.Prcs, False)) Then Return Nothing
            AddNode(xmlRecordNode, "PartLot_Size", PartLot.Size)
            AddNode(xmlRecordNode, "PartLot_Cost", PartLot.Cost)
            AddNode(xmlRecordNode, "PartLot_Hold", PartLot.Hold)
            AddNode(xmlRecordNode, "PartLot_Rtest", PartLot.Rtest)
            AddNode(xmlRecordNode, "PartLot_Ctest", PartLot.Ctest)
            AddNode(xmlRecordNode, "PartLot_Rcpnt", PartLot.Rcpnt)
            AddNode(xmlRecordNode, "PartLot_Ccpnt", PartLot.Ccpnt)
            AddNode(xmlRecordNode, "PartLot_Closed", PartLot.Closed)
            AddNode(xmlRecordNode, "PartLot_Dsbl", PartLot.Dsbl)
            AddNode(xmlRecordNode, "PartLot_Quantity", PartLot.Quantity)
            ' The UnitTyp and SiteInf references are passed False and the Part reference True.
            ' Part is resolved last, so it is skipped if either of the first two fails.
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.UnitTyp, PartLot.Utyp, False)) Then Return Nothing
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.SiteInf, PartLot.Site, False)) Then Return Nothing
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.PartDat, PartLot.Part, True)) Then Return Nothing

            If (Not mblnFailure) Then Return xmlRecordNode
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps a LotSum record. Usl, Tar, Lsl, Url and Lrl are always written with their stored
    ''' values. Unlike SpecLim, which blanks limits by Eflag bits, this overload writes Eflag only
    ''' as its own element.
    ''' </summary>
    Private Function CreateUDIXml(ByVal LotSum As quameTo.LotSum) As XmlNode
        With Me
            Dim xmlRecordNode As XmlNode = .GetXMLHeader("UDI", "LotSum", ResolveUserName(LotSum.User), LotSum.Crtm.ToLocalTime(), LotSum.Edtm.ToLocalTime())

            ' Fields are populated in our UDI XSD order (not that it matters here).
            If (mblnRouteByID) Then AddNode(xmlRecordNode, "LotSum_Ltsm", LotSum.Ltsm)
            AddNode(xmlRecordNode, "LotSum_Usl", LotSum.Usl)
            AddNode(xmlRecordNode, "LotSum_Tar", LotSum.Tar)
            AddNode(xmlRecordNode, "LotSum_Lsl", LotSum.Lsl)
            AddNode(xmlRecordNode, "LotSum_Url", LotSum.Url)
            AddNode(xmlRecordNode, "LotSum_Lrl", LotSum.Lrl)
            AddNode(xmlRecordNode, "LotSum_Eflag", LotSum.Eflag)
            AddNode(xmlRecordNode, "LotSum_Cnt", LotSum.Cnt)
            AddNode(xmlRecordNode, "LotSum_Mean", LotSum.Mean)
            AddNode(xmlRecordNode, "LotSum_Sp", LotSum.Sp)
            AddNode(xmlRecordNode, "LotSum_Min", LotSum.Min)
            AddNode(xmlRecordNode, "LotSum_Max", LotSum.Max)
            AddNode(xmlRecordNode, "LotSum_Oos", LotSum.Oos)
            AddNode(xmlRecordNode, "LotSum_Oor", LotSum.Oor)
            AddNode(xmlRecordNode, "LotSum_Evct", LotSum.Evct)
            AddNode(xmlRecordNode, "LotSum_Pp", LotSum.Pp)
            AddNode(xmlRecordNode, "LotSum_Ppk", LotSum.Ppk)
            ' Sttm and Fntm go to AddNode as stored. Only Crtm and Edtm, in the header, are
            ' converted with ToLocalTime.
            AddNode(xmlRecordNode, "LotSum_Sttm", LotSum.Sttm)
            AddNode(xmlRecordNode, "LotSum_Fntm", LotSum.Fntm)
            AddNode(xmlRecordNode, "LotSum_Dsbl", LotSum.Dsbl)
            ' Both references are passed True. Lot is resolved before Test, so a failed lot lookup
            ' leaves Test unresolved.
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.PartLot, LotSum.Lot, True)) Then Return Nothing
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.TestDat, LotSum.Test, True)) Then Return Nothing

            If (Not mblnFailure) Then Return xmlRecordNode
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps a JobOp record: plain fields, then the Job and Part references.
    ''' </summary>
    Private Function CreateUDIXml(ByVal JobOp As quameTo.JobOp) As XmlNode
        With Me
            Dim xmlRecordNode As XmlNode = .GetXMLHeader("UDI", "JobOp", ResolveUserName(JobOp.User), JobOp.Crtm.ToLocalTime(), JobOp.Edtm.ToLocalTime())

            ' Fields are populated in our UDI XSD order (not that it matters here).
            If (mblnRouteByID) Then AddNode(xmlRecordNode, "JobOp_Jbop", JobOp.Jbop)
            AddNode(xmlRecordNode, "JobOp_Name", JobOp.Name)
            AddNode(xmlRecordNode, "JobOp_Text", JobOp.Text)
            AddNode(xmlRecordNode, "JobOp_Abbr", JobOp.Abbr)
            AddNode(xmlRecordNode, "JobOp_Opno", JobOp.Opno)
            AddNode(xmlRecordNode, "JobOp_Opened", JobOp.Opened)
            AddNode(xmlRecordNode, "JobOp_Closed", JobOp.Closed)
            AddNode(xmlRecordNode, "JobOp_Dsbl", JobOp.Dsbl)
            ' This is the only overload where a reference passed False (Part) follows one passed
            ' True (Job). If the Job lookup fails, Part is never attempted.
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.JobDat, JobOp.Job, True)) Then Return Nothing
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.PartDat, JobOp.Part, False)) Then Return Nothing

            If (Not mblnFailure) Then Return xmlRecordNode
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps a JobOpPrcs record: its key, Dsbl and two references, both passed True.
    ''' </summary>
    Private Function CreateUDIXml(ByVal JobOpPrcs As quameTo.JobOpPrcs) As XmlNode
        With Me
            Dim xmlRecordNode As XmlNode = .GetXMLHeader("UDI", "JobOpPrcs", ResolveUserName(JobOpPrcs.User), JobOpPrcs.Crtm.ToLocalTime(), JobOpPrcs.Edtm.ToLocalTime())

            ' Fields are populated in our UDI XSD order (not that it matters here).
            If (mblnRouteByID) Then AddNode(xmlRecordNode, "JobOpPrcs_Jopr", JobOpPrcs.Jopr)
            AddNode(xmlRecordNode, "JobOpPrcs_Dsbl", JobOpPrcs.Dsbl)
            ' The JobOp reference is resolved before the PrcsDat one. A failure in either returns
            ' Nothing, with no trace of which lookup failed.
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.JobOp, JobOpPrcs.Jbop, True)) Then Return Nothing
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.PrcsDat, JobOpPrcs.Prcs, True)) Then Return Nothing

            If (Not mblnFailure) Then Return xmlRecordNode
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps a JobOpLot record, which has the same shape as JobOpPrcs with a PartLot reference in
    ''' place of the process.
    ''' </summary>
    Private Function CreateUDIXml(ByVal JobOpLot As quameTo.JobOpLot) As XmlNode
        With Me
            Dim xmlRecordNode As XmlNode = .GetXMLHeader("UDI", "JobOpLot", ResolveUserName(JobOpLot.User), JobOpLot.Crtm.ToLocalTime(), JobOpLot.Edtm.ToLocalTime())

            ' Fields are populated in our UDI XSD order (not that it matters here).
            If (mblnRouteByID) Then AddNode(xmlRecordNode, "JobOpLot_Jolt", JobOpLot.Jolt)
            AddNode(xmlRecordNode, "JobOpLot_Dsbl", JobOpLot.Dsbl)
            ' The JobOp lookup runs first, and its failure prevents the PartLot lookup.
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.JobOp, JobOpLot.Jbop, True)) Then Return Nothing
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.PartLot, JobOpLot.Lot, True)) Then Return Nothing

            If (Not mblnFailure) Then Return xmlRecordNode
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps a JobOpDsc record, which has the same shape as JobOpPrcs with a DescDat reference as
    ''' the second reference.
    ''' </summary>
    Private Function CreateUDIXml(ByVal JobOpDsc As quameTo.JobOpDsc) As XmlNode
        With Me
            Dim xmlRecordNode As XmlNode = .GetXMLHeader("UDI", "JobOpDsc", ResolveUserName(JobOpDsc.User), JobOpDsc.Crtm.ToLocalTime(), JobOpDsc.Edtm.ToLocalTime())

            ' Fields are populated in our UDI XSD order (not that it matters here).
            If (mblnRouteByID) Then AddNode(xmlRecordNode, "JobOpDsc_Jods", JobOpDsc.Jods)
            AddNode(xmlRecordNode, "JobOpDsc_Dsbl", JobOpDsc.Dsbl)
            ' The JobOp reference is passed True and resolved before DescDat.
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.JobOp, JobOpDsc.Jbop, True)) Then Return Nothing
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.DescDat, JobOpDsc.Desc, True)) Then Return Nothing

            If (Not mblnFailure) Then Return xmlRecordNode
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps a PartRev record: plain fields, including Sttm and Fntm as stored, then a single Part
    ''' reference passed True.
    ''' </summary>
    Private Function CreateUDIXml(ByVal PartRev As quameTo.PartRev) As XmlNode
        With Me
            Dim xmlRecordNode As XmlNode = .GetXMLHeader("UDI", "PartRev", ResolveUserName(PartRev.User), PartRev.Crtm.ToLocalTime(), PartRev.Edtm.ToLocalTime())

            ' Fields are populated in our UDI XSD order (not that it matters here).
            If (mblnRouteByID) Then AddNode(xmlRecordNode, "PartRev_Ptrv", PartRev.Ptrv)
            AddNode(xmlRecordNode, "PartRev_Name", PartRev.Name)
            AddNode(xmlRecordNode, "PartRev_Text", PartRev.Text)
            AddNode(xmlRecordNode, "PartRev_Abbr", PartRev.Abbr)
            AddNode(xmlRecordNode, "PartRev_Sttm", PartRev.Sttm)
            AddNode(xmlRecordNode, "PartRev_Fntm", PartRev.Fntm)
            AddNode(xmlRecordNode, "PartRev_Fctr", PartRev.Fctr)
            AddNode(xmlRecordNode, "PartRev_Dsbl", PartRev.Dsbl)
            ' A failed Part lookup returns Nothing even though every plain field has already been
            ' appended.
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.PartDat, PartRev.Part, True)) Then Return Nothing

            If (Not mblnFailure) Then Return xmlRecordNode
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps a LimTyp record. It holds no references, so only mblnFailure can make it return
    ''' Nothing.
    ''' </summary>
    Private Function CreateUDIXml(ByVal LimTyp As quameTo.LimTyp) As XmlNode
        With Me
            Dim xmlRecordNode As XmlNode = .GetXMLHeader("UDI", "LimTyp", ResolveUserName(LimTyp.User), LimTyp.Crtm.ToLocalTime(), LimTyp.Edtm.ToLocalTime())

            ' Fields are populated in our UDI XSD order (not that it matters here).
            If (mblnRouteByID) Then AddNode(xmlRecordNode, "LimTyp_Ltyp", LimTyp.Ltyp)
            AddNode(xmlRecordNode, "LimTyp_Name", LimTyp.Name)
            AddNode(xmlRecordNode, "LimTyp_Text", LimTyp.Text)
            AddNode(xmlRecordNode, "LimTyp_Abbr", LimTyp.Abbr)
            AddNode(xmlRecordNode, "LimTyp_Fctr", LimTyp.Fctr)
            AddNode(xmlRecordNode, "LimTyp_Dsbl", LimTyp.Dsbl)

            If (Not mblnFailure) Then Return xmlRecordNode
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps a SpecLim record. Five optional references come first, then the limit values, each
    ''' gated by one Eflag bit, then statistics, flags and two trailing references.
    ''' </summary>
    Private Function CreateUDIXml(ByVal SpecLim As quameTo.SpecLim) As XmlNode
        With Me
            Dim xmlRecordNode As XmlNode = .GetXMLHeader("UDI", "SpecLim", ResolveUserName(SpecLim.User), SpecLim.Crtm.ToLocalTime(), SpecLim.Edtm.ToLocalTime())

            ' Fields are populated in our UDI XSD order (not that it matters here).
            If (mblnRouteByID) Then AddNode(xmlRecordNode, "SpecLim_Spec", SpecLim.Spec)
            ' The references run in order (Rev, Prcs, Job, Lot, Ltyp), and the first failure
            ' abandons the record before any limit value is written.
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.PartRev, SpecLim.Rev, False)) Then Return Nothing
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.PrcsDat, SpecLim.Prcs, False)) Then Return Nothing
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.JobDat, SpecLim.Job, False)) Then Return Nothing
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.PartLot, SpecLim.Lot, False)) Then Return Nothing
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.LimTyp, SpecLim.Ltyp, False)) Then Return Nothing
            AddNode(xmlRecordNode, "SpecLim_Text", SpecLim.Text)
            AddNode(xmlRecordNode, "SpecLim_Fit", SpecLim.Fit)
            AddNode(xmlRecordNode, "SpecLim_Scal", SpecLim.Scal)
            ' Each limit element is always present. It holds the stored value when its Eflag bit
            ' is set and an empty string otherwise. For example, Eflag = 10 gives 10 And 2 = 2, so
            ' Usl keeps its value; 10 And 8 = 8, so Tar keeps its value; 10 And 32 = 0, so Lsl is
            ' written empty.
            If ((SpecLim.Eflag And 2) = 0) Then AddNode(xmlRecordNode, "SpecLim_Usl", "") Else AddNode(xmlRecordNode, "SpecLim_Usl", SpecLim.Usl)
            If ((SpecLim.Eflag And 8) = 0) Then AddNode(xmlRecordNode, "SpecLim_Tar", "") Else AddNode(xmlRecordNode, "SpecLim_Tar", SpecLim.Tar)
            If ((SpecLim.Eflag And 32) = 0) Then AddNode(xmlRecordNode, "SpecLim_Lsl", "") Else AddNode(xmlRecordNode, "SpecLim_Lsl", SpecLim.Lsl)
            ' The bits are not tested in element order. Ugb uses 4 and Lgb uses 16, while Url uses
            ' 1 and Lrl uses 64. Reordering these lines must keep each element paired with its own
            ' mask.
            If ((SpecLim.Eflag And 4) = 0) Then AddNode(xmlRecordNode, "SpecLim_Ugb", "") Else AddNode(xmlRecordNode, "SpecLim_Ugb", SpecLim.Ugb)
            If ((SpecLim.Eflag And 16) = 0) Then AddNode(xmlRecordNode, "SpecLim_Lgb", "") Else AddNode(xmlRecordNode, "SpecLim_Lgb", SpecLim.Lgb)
            If ((SpecLim.Eflag And 1) = 0) Then AddNode(xmlRecordNode, "SpecLim_Url", "") Else AddNode(xmlRecordNode, "SpecLim_Url", SpecLim.Url)
            If ((SpecLim.Eflag And 64) = 0) Then AddNode(xmlRecordNode, "SpecLim_Lrl", "") Else AddNode(xmlRecordNode, "SpecLim_Lrl", SpecLim.Lrl)
            ' The warning-pair elements Uwp and Lwp use masks 256 and 512. Usg and Lsg use 4096
            ' and 8192. Uds and Lds use 65536 and 131072.
            If ((SpecLim.Eflag And 256) = 0) Then AddNode(xmlRecordNode, "SpecLim_Uwp", "") Else AddNode(xmlRecordNode, "SpecLim_Uwp", SpecLim.Uwp)
            If ((SpecLim.Eflag And 512) = 0) Then AddNode(xmlRecordNode, "SpecLim_Lwp", "") Else AddNode(xmlRecordNode, "SpecLim_Lwp", SpecLim.Lwp)
            If ((SpecLim.Eflag And 4096) = 0) Then AddNode(xmlRecordNode, "SpecLim_Usg", "") Else AddNode(xmlRecordNode, "SpecLim_Usg", SpecLim.Usg)
            If ((SpecLim.Eflag And 8192) = 0) Then AddNode(xmlRecordNode, "SpecLim_Lsg", "") Else AddNode(xmlRecordNode, "SpecLim_Lsg", SpecLim.Lsg)
            If ((SpecLim.Eflag And 65536) = 0) Then AddNode(xmlRecordNode, "SpecLim_Uds", "") Else AddNode(xmlRecordNode, "SpecLim_Uds", SpecLim.Uds)
            If ((SpecLim.Eflag And 131072) = 0) Then AddNode(xmlRecordNode, "SpecLim_Lds", "") Else AddNode(xmlRecordNode, "SpecLim_Lds", SpecLim.Lds)
            ' From here on, values are written as stored with no Eflag test.
            AddNode(xmlRecordNode, "SpecLim_Cp", SpecLim.Cp)
            AddNode(xmlRecordNode, "SpecLim_Cpk", SpecLim.Cpk)
            AddNode(xmlRecordNode, "SpecLim_Pp", SpecLim.Pp)
            AddNode(xmlRecordNode, "SpecLim_Ppk", SpecLim.Ppk)
            AddNode(xmlRecordNode, "SpecLim_Rrmar", SpecLim.Rrmar)
            AddNode(xmlRecordNode, "SpecLim_Rrmax", SpecLim.Rrmax)
            AddNode(xmlRecordNode, "SpecLim_Fctr", SpecLim.Fctr)
            ' The raw Eflag is also written, so a reader of the XML can tell a limit blanked by a
            ' clear bit apart from one whose stored value was passed through.
            AddNode(xmlRecordNode, "SpecLim_Eflag", SpecLim.Eflag)
            AddNode(xmlRecordNode, "SpecLim_Aflag", SpecLim.Aflag)
            AddNode(xmlRecordNode, "SpecLim_Dsbl", SpecLim.Dsbl)
            ' Part and Test are passed True and resolved last, so a failure in the earlier
            ' references skips them.
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.PartDat, SpecLim.Part, True)) Then Return Nothing
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.TestDat, SpecLim.Test, True)) Then Return Nothing

            If (Not mblnFailure) Then Return xmlRecordNode
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps a NetInf record. It holds only plain fields, so it has the same structure as LimTyp.
    ''' </summary>
    Private Function CreateUDIXml(ByVal NetInf As quameTo.NetInf) As XmlNode
        With Me
            Dim xmlRecordNode As XmlNode = .GetXMLHeader("UDI", "NetInf", ResolveUserName(NetInf.User), NetInf.Crtm.ToLocalTime(), NetInf.Edtm.ToLocalTime())

            ' Fields are populated in our UDI XSD order (not that it matters here).
            If (mblnRouteByID) Then AddNode(xmlRecordNode, "NetInf_Net", NetInf.Net)
            AddNode(xmlRecordNode, "NetInf_Name", NetInf.Name)
            AddNode(xmlRecordNode, "NetInf_Text", NetInf.Text)
            AddNode(xmlRecordNode, "NetInf_Abbr", NetInf.Abbr)
            AddNode(xmlRecordNode, "NetInf_Fctr", NetInf.Fctr)
            AddNode(xmlRecordNode, "NetInf_Dsbl", NetInf.Dsbl)

            If (Not mblnFailure) Then Return xmlRecordNode
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps a WkstInf record: plain fields followed by a single network reference.
    ''' </summary>
    Private Function CreateUDIXml(ByVal WkstInf As quameTo.WkstInf) As XmlNode
        With Me
            Dim xmlRecordNode As XmlNode = .GetXMLHeader("UDI", "WkstInf", ResolveUserName(WkstInf.User), WkstInf.Crtm.ToLocalTime(), WkstInf.Edtm.ToLocalTime())

            ' Fields are populated in our UDI XSD order (not that it matters here).
            If (mblnRouteByID) Then AddNode(xmlRecordNode, "WkstInf_Wkst", WkstInf.Wkst)
            AddNode(xmlRecordNode, "WkstInf_Name", WkstInf.Name)
            AddNode(xmlRecordNode, "WkstInf_Text", WkstInf.Text)
            AddNode(xmlRecordNode, "WkstInf_Abbr", WkstInf.Abbr)
            AddNode(xmlRecordNode, "WkstInf_Fctr", WkstInf.Fctr)
            AddNode(xmlRecordNode, "WkstInf_Dsbl", WkstInf.Dsbl)
            ' The NetInf reference is passed True. A failed lookup returns Nothing after all plain
            ' fields are already appended.
            If (Not .AddResolvedNames(xmlRecordNode, New quameTo.NetInf, WkstInf.Net, True)) Then Return Nothing

            If (Not mblnFailure) Then Return xmlRecordNode
        End With
        Return Nothing
    End Function

#End Region ' Build XML from Database Objects

End Class
