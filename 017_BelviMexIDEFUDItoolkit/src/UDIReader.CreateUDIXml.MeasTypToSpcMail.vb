' Turns each kind of quameTo record into a UDI XmlNode, with one CreateUDIXml overload per record
' type. Visual Basic picks the overload from the static type of the argument. Every overload runs
' the same steps: GetXMLHeader builds the node from the fixed "UDI" label, the record-type name,
' the resolved user name and the creation and edit times. Next comes the record's own identifier,
' but only when mblnRouteByID is set; plain fields then go through AddNode, and references to
' other records go through AddResolvedNames. A False from AddResolvedNames makes the method return
' Nothing at once, and the shared field mblnFailure, read last, can also turn the result into
' Nothing.
Imports System.Xml
Imports BelviMex.Interop

Partial Public Class UDIReader

#Region "Private Member Variables - Behavior"

#End Region

#Region "Private Methods - UDI XML Creation"

    ''' <summary>
    ''' Simplest shape, with no references: header, optional identifier, five plain fields, then the
    ''' failure check. JobGrp, DescGrp, DefGrp and CacGrp have exactly this shape. Element names are
    ''' the record-type name plus an underscore and the field, e.g. MeasTyp_Name.
    ''' </summary>
    Private Function CreateUDIXml(ByVal MeasTyp As quameTo.MeasTyp) As XmlNode

        Dim xmlNode As XmlNode

        ' Crtm and Edtm go through ToLocalTime before reaching the header, so the header carries
        ' local times rather than the values as stored on the record.
        xmlNode = GetXMLHeader("UDI", "MeasTyp", ResolveUserName(MeasTyp.User), MeasTyp.Crtm.ToLocalTime, MeasTyp.Edtm.ToLocalTime)

        ' With mblnRouteByID off, no MeasTyp_Mtyp element is written, and the node carries only
        ' the name, text, abbreviation, factor and disabled fields.
        If mblnRouteByID Then
            AddNode(xmlNode, "MeasTyp_Mtyp", MeasTyp.Mtyp)
        End If
        AddNode(xmlNode, "MeasTyp_Name", MeasTyp.Name)
        AddNode(xmlNode, "MeasTyp_Text", MeasTyp.Text)
        AddNode(xmlNode, "MeasTyp_Abbr", MeasTyp.Abbr)
        AddNode(xmlNode, "MeasTyp_Fctr", MeasTyp.Fctr)
        AddNode(xmlNode, "MeasTyp_Dsbl", MeasTyp.Dsbl)

        ' No AddNode result is checked. mblnFailure is the only signal read, and it is never reset
        ' in this method, so a flag already set before the call also makes it return Nothing. When
        ' it does, the built node is dropped rather than returned partly filled.
        If mblnFailure Then
            Return Nothing
        End If

        Return xmlNode

    End Function

    ''' <summary>
    ''' Same steps as the MeasTyp overload, with the JobGrp_ prefix and Jbgp as the optional
    ''' identifier.
    ''' </summary>
    Private Function CreateUDIXml(ByVal JobGrp As quameTo.JobGrp) As XmlNode

        Dim xmlNode As XmlNode

        xmlNode = GetXMLHeader("UDI", "JobGrp", ResolveUserName(JobGrp.User), JobGrp.Crtm.ToLocalTime, JobGrp.Edtm.ToLocalTime)

        If mblnRouteByID Then
            AddNode(xmlNode, "JobGrp_Jbgp", JobGrp.Jbgp)
        End If
        AddNode(xmlNode, "JobGrp_Name", JobGrp.Name)
        AddNode(xmlNode, "JobGrp_Text", JobGrp.Text)
        AddNode(xmlNode, "JobGrp_Abbr", JobGrp.Abbr)
        AddNode(xmlNode, "JobGrp_Fctr", JobGrp.Fctr)
        AddNode(xmlNode, "JobGrp_Dsbl", JobGrp.Dsbl)

        If mblnFailure Then
            Return Nothing
        End If

        Return xmlNode

    End Function

    ''' <summary>
    ''' Same steps as the MeasTyp overload, with the DescGrp_ prefix and Dsgp as the optional
    ''' identifier.
    ''' </summary>
    Private Function CreateUDIXml(ByVal DescGrp As quameTo.DescGrp) As XmlNode

        Dim xmlNode As XmlNode

        xmlNode = GetXMLHeader("UDI", "DescGrp", ResolveUserName(DescGrp.User), DescGrp.Crtm.ToLocalTime, DescGrp.Edtm.ToLocalTime)

        If mblnRouteByID Then
            AddNode(xmlNode, "DescGrp_Dsgp", DescGrp.Dsgp)
        End If
        AddNode(xmlNode, "DescGrp_Name", DescGrp.Name)
        AddNode(xmlNode, "DescGrp_Text", DescGrp.Text)
        AddNode(xmlNode, "DescGrp_Abbr", DescGrp.Abbr)
        AddNode(xmlNode, "DescGrp_Fctr", DescGrp.Fctr)
        AddNode(xmlNode, "DescGrp_Dsbl", DescGrp.Dsbl)

        If mblnFailure Then
            Return Nothing
        End If

        Return xmlNode

    End Function

    ''' <summary>
    ''' Same steps as the group overloads, plus one reference to the owning DescGrp, which is looked
    ''' up after all plain fields.
    ''' </summary>
    Private Function CreateUDIXml(ByVal DescDat As quameTo.DescDat) As XmlNode

        Dim xmlNode As XmlNode

        xmlNode = GetXMLHeader("UDI", "DescDat", ResolveUserName(DescDat.User), DescDat.Crtm.ToLocalTime, DescDat.Edtm.ToLocalTime)

        If mblnRouteByID Then
            AddNode(xmlNode, "DescDat_Desc", DescDat.Desc)
        End If
        AddNode(xmlNode, "DescDat_Name", DescDat.Name)
        AddNode(xmlNode, "DescDat_Text", DescDat.Text)
        AddNode(xmlNode, "DescDat_Abbr", DescDat.Abbr)
        AddNode(xmlNode, "DescDat_Fctr", DescDat.Fctr)
        AddNode(xmlNode, "DescDat_Dsbl", DescDat.Dsbl)

        ' The reference is passed as a new, empty DescGrp together with the stored Dsgp value and
        ' True. The flag is chosen per reference, not per target type. For example, DefDat passes
        ' True for its DefGrp reference, while TestDat passes False for its own.
        If Not AddResolvedNames(xmlNode, New quameTo.DescGrp, DescDat.Dsgp, True) Then
            Return Nothing
        End If

        ' Reached only when the lookup returned True. A failed lookup has already returned
        ' Nothing, so this check never runs in that case.
        If mblnFailure Then
            Return Nothing
        End If

        Return xmlNode

    End Function

    ''' <summary>
    ''' Same steps as the MeasTyp overload, with the DefGrp_ prefix and Dfgp as the optional
    ''' identifier.
    ''' </summary>
    Private Function CreateUDIXml(ByVal DefGrp As quameTo.DefGrp) As XmlNode

        Dim xmlNode As XmlNode

        xmlNode = GetXMLHeader("UDI", "DefGrp", ResolveUserName(DefGrp.User), DefGrp.Crtm.ToLocalTime, DefGrp.Edtm.ToLocalTime)

        If mblnRouteByID Then
            AddNode(xmlNode, "DefGrp_Dfgp", DefGrp.Dfgp)
        End If
        AddNode(xmlNode, "DefGrp_Name", DefGrp.Name)
        AddNode(xmlNode, "DefGrp_Text", DefGrp.Text)
        AddNode(xmlNode, "DefGrp_Abbr", DefGrp.Abbr)
        AddNode(xmlNode, "DefGrp_Fctr", DefGrp.Fctr)
        AddNode(xmlNode, "DefGrp_Dsbl", DefGrp.Dsbl)

        If mblnFailure Then
            Return Nothing
        End If

        Return xmlNode

    End Function

    ''' <summary>
    ''' Unlike most overloads, plain fields and lookups are interleaved. Typ, Name, Text and Abbr
    ''' come first, then three lookups, then Fctr and Dsbl, and the TestGrp lookup comes last. Typ
    ''' is written whether or not mblnRouteByID is set; only Test depends on it.
    ''' </summary>
    Private Function CreateUDIXml(ByVal TestDat As quameTo.TestDat) As XmlNode

        Dim xmlNode As XmlNode

        xmlNode = GetXMLHeader("UDI", "TestDat", ResolveUserName(TestDat.User), TestDat.Crtm.ToLocalTime, TestDat.Edtm.ToLocalTime)

        If mblnRouteByID Then
            AddNode(xmlNode, "TestDat_Test", TestDat.Test)
        End If
        AddNode(xmlNode, "TestDat_Typ", TestDat.Typ)
        AddNode(xmlNode, "TestDat_Name", TestDat.Name)
        AddNode(xmlNode, "TestDat_Text", TestDat.Text)
        AddNode(xmlNode, "TestDat_Abbr", TestDat.Abbr)

        ' Each failed lookup stops the method. For example, if the MeasTyp lookup returns False,
        ' the UnitTyp, DefGrp and TestGrp lookups are never attempted, and Fctr and Dsbl are never
        ' added.
        If Not AddResolvedNames(xmlNode, New quameTo.MeasTyp, TestDat.Mtyp, False) Then
            Return Nothing
        End If
        If Not AddResolvedNames(xmlNode, New quameTo.UnitTyp, TestDat.Utyp, False) Then
            Return Nothing
        End If
        If Not AddResolvedNames(xmlNode, New quameTo.DefGrp, TestDat.Dfgp, False) Then
            Return Nothing
        End If

        AddNode(xmlNode, "TestDat_Fctr", TestDat.Fctr)
        AddNode(xmlNode, "TestDat_Dsbl", TestDat.Dsbl)

        ' The TestGrp lookup runs only after Fctr and Dsbl have been added. All four references of
        ' this record pass False.
        If Not AddResolvedNames(xmlNode, New quameTo.TestGrp, TestDat.Tsgp, False) Then
            Return Nothing
        End If

        If mblnFailure Then
            Return Nothing
        End If

        Return xmlNode

    End Function

    ''' <summary>
    ''' Same shape as DescDat, with an extra Val field after Abbr and a single reference to DefGrp
    ''' passed with True.
    ''' </summary>
    Private Function CreateUDIXml(ByVal DefDat As quameTo.DefDat) As XmlNode

        Dim xmlNode As XmlNode

        xmlNode = GetXMLHeader("UDI", "DefDat", ResolveUserName(DefDat.User), DefDat.Crtm.ToLocalTime, DefDat.Edtm.ToLocalTime)

        If mblnRouteByID Then
            AddNode(xmlNode, "DefDat_Def", DefDat.Def)
        End If
        AddNode(xmlNode, "DefDat_Name", DefDat.Name)
        AddNode(xmlNode, "DefDat_Text", DefDat.Text)
        AddNode(xmlNode, "DefDat_Abbr", DefDat.Abbr)
        AddNode(xmlNode, "DefDat_Val", DefDat.Val)
        AddNode(xmlNode, "DefDat_Fctr", DefDat.Fctr)
        AddNode(xmlNode, "DefDat_Dsbl", DefDat.Dsbl)

        If Not AddResolvedNames(xmlNode, New quameTo.DefGrp, DefDat.Dfgp, True) Then
            Return Nothing
        End If

        If mblnFailure Then
            Return Nothing
        End If

        Return xmlNode

    End Function

    ''' <summary>
    ''' Sttm and Fntm are passed as stored, without the ToLocalTime conversion that the header times
    ''' receive.
    ''' </summary>
    Private Function CreateUDIXml(ByVal JobDat As quameTo.JobDat) As XmlNode

        Dim xmlNode As XmlNode

        xmlNode = GetXMLHeader("UDI", "JobDat", ResolveUserName(JobDat.User), JobDat.Crtm.ToLocalTime, JobDat.Edtm.ToLocalTime)

        If mblnRouteByID Then
            AddNode(xmlNode, "JobDat_Job", JobDat.Job)
        End If
        AddNode(xmlNode, "JobDat_Name", JobDat.Name)
        AddNode(xmlNode, "JobDat_Text", JobDat.Text)
        AddNode(xmlNode, "JobDat_Abbr", JobDat.Abbr)
        AddNode(xmlNode, "JobDat_Sttm", JobDat.Sttm)
        AddNode(xmlNode, "JobDat_Fntm", JobDat.Fntm)
        AddNode(xmlNode, "JobDat_Hold", JobDat.Hold)
        AddNode(xmlNode, "JobDat_Stat", JobDat.Stat)
        AddNode(xmlNode, "JobDat_Fctr", JobDat.Fctr)
        AddNode(xmlNode, "JobDat_Dsbl", JobDat.Dsbl)

        ' The site and job-group lookups both pass False. They run in this order, so a failed site
        ' lookup skips the job-group lookup.
        If Not AddResolvedNames(xmlNode, New quameTo.SiteInf, JobDat.Site, False) Then
            Return Nothing
        End If
        If Not AddResolvedNames(xmlNode, New quameTo.JobGrp, JobDat.Jbgp, False) Then
            Return Nothing
        End If

        If mblnFailure Then
            Return Nothing
        End If

        Return xmlNode

    End Function

    ''' <summary>
    ''' Carries no name, text or abbreviation. Apart from the optional Jbds identifier, the node
    ''' holds only Dsbl and two references, both passed with True.
    ''' </summary>
    Private Function CreateUDIXml(ByVal JobDsc As quameTo.JobDsc) As XmlNode

        Dim xmlNode As XmlNode

        xmlNode = GetXMLHeader("UDI", "JobDsc", ResolveUserName(JobDsc.User), JobDsc.Crtm.ToLocalTime, JobDsc.Edtm.ToLocalTime)

        If mblnRouteByID Then
            AddNode(xmlNode, "JobDsc_Jbds", JobDsc.Jbds)
        End If
        AddNode(xmlNode, "JobDsc_Dsbl", JobDsc.Dsbl)

        ' The JobDat lookup runs first. If it fails, the DescDat reference is never looked up.
        If Not AddResolvedNames(xmlNode, New quameTo.JobDat, JobDsc.Job, True) Then
            Return Nothing
        End If
        If Not AddResolvedNames(xmlNode, New quameTo.DescDat, JobDsc.Desc, True) Then
            Return Nothing
        End If

        If mblnFailure Then
            Return Nothing
        End If

        Return xmlNode

    End Function

    ''' <summary>
    ''' Two references follow the plain fields, a division and a part group, both passed with False.
    ''' </summary>
    Private Function CreateUDIXml(ByVal PartDat As quameTo.PartDat) As XmlNode

        Dim xmlNode As XmlNode

        xmlNode = GetXMLHeader("UDI", "PartDat", ResolveUserName(PartDat.User), PartDat.Crtm.ToLocalTime, PartDat.Edtm.ToLocalTime)

        If mblnRouteByID Then
            AddNode(xmlNode, "PartDat_Part", PartDat.Part)
        End If
        AddNode(xmlNode, "PartDat_Name", PartDat.Name)
        AddNode(xmlNode, "PartDat_Text", PartDat.Text)
        AddNode(xmlNode, "PartDat_Abbr", PartDat.Abbr)
        AddNode(xmlNode, "PartDat_Fctr", PartDat.Fctr)
        AddNode(xmlNode, "PartDat_Dsbl", PartDat.Dsbl)

        If Not AddResolvedNames(xmlNode, New quameTo.DivInf, PartDat.Div, False) Then
            Return Nothing
        End If
        If Not AddResolvedNames(xmlNode, New quameTo.PartGrp, PartDat.Ptgp, False) Then
            Return Nothing
        End If

        If mblnFailure Then
            Return Nothing
        End If

        Return xmlNode

    End Function

    ''' <summary>
    ''' Writes a stored summary record. Every statistic from Usl to Ppk is handed to AddNode as
    ''' read, and nothing is computed or checked in this method.
    ''' </summary>
    Private Function CreateUDIXml(ByVal JobSum As quameTo.JobSum) As XmlNode

        Dim xmlNode As XmlNode

        xmlNode = GetXMLHeader("UDI", "JobSum", ResolveUserName(JobSum.User), JobSum.Crtm.ToLocalTime, JobSum.Edtm.ToLocalTime)

        If mblnRouteByID Then
            AddNode(xmlNode, "JobSum_Jbsm", JobSum.Jbsm)
        End If

        AddNode(xmlNode, "JobSum_Usl", JobSum.Usl)
        AddNode(xmlNode, "JobSum_Tar", JobSum.Tar)
        AddNode(xmlNode, "JobSum_Lsl", JobSum.Lsl)
        AddNode(xmlNode, "JobSum_Url", JobSum.Url)
        AddNode(xmlNode, "JobSum_Lrl", JobSum.Lrl)
        AddNode(xmlNode, "JobSum_Eflag", JobSum.Eflag)
        AddNode(xmlNode, "JobSum_Size", JobSum.Size)
        AddNode(xmlNode, "JobSum_Cnt", JobSum.Cnt)
        AddNode(xmlNode, "JobSum_Mean", JobSum.Mean)
        AddNode(xmlNode, "JobSum_Sp", JobSum.Sp)
        AddNode(xmlNode, "JobSum_Min", JobSum.Min)
        AddNode(xmlNode, "JobSum_Max", JobSum.Max)
        AddNode(xmlNode, "JobSum_Oos", JobSum.Oos)
        AddNode(xmlNode, "JobSum_Oor", JobSum.Oor)
        AddNode(xmlNode, "JobSum_Evct", JobSum.Evct)
        AddNode(xmlNode, "JobSum_Pp", JobSum.Pp)
        AddNode(xmlNode, "JobSum_Ppk", JobSum.Ppk)
        ' Sttm and Fntm are again passed without ToLocalTime, unlike Crtm and Edtm in the header.
        AddNode(xmlNode, "JobSum_Sttm", JobSum.Sttm)
        AddNode(xmlNode, "JobSum_Fntm", JobSum.Fntm)
        AddNode(xmlNode, "JobSum_Dsbl", JobSum.Dsbl)

        ' Job, part and test are looked up in that order, all with True. A failure at any step
        ' skips the lookups after it.
        If Not AddResolvedNames(xmlNode, New quameTo.JobDat, JobSum.Job, True) Then
            Return Nothing
        End If
        If Not AddResolvedNames(xmlNode, New quameTo.PartDat, JobSum.Part, True) Then
            Return Nothing
        End If
        If Not AddResolvedNames(xmlNode, New quameTo.TestDat, JobSum.Test, True) Then
            Return Nothing
        End If

        If mblnFailure Then
            Return Nothing
        End If

        Return xmlNode

    End Function

    ''' <summary>
    ''' Only Opps and Dsbl are plain fields. The rest of the content comes from the part and test
    ''' references, both passed with True.
    ''' </summary>
    Private Function CreateUDIXml(ByVal DefOpp As quameTo.DefOpp) As XmlNode

        Dim xmlNode As XmlNode

        xmlNode = GetXMLHeader("UDI", "DefOpp", ResolveUserName(DefOpp.User), DefOpp.Crtm.ToLocalTime, DefOpp.Edtm.ToLocalTime)

        If mblnRouteByID Then
            AddNode(xmlNode, "DefOpp_Dfop", DefOpp.Dfop)
        End If
        AddNode(xmlNode, "DefOpp_Opps", DefOpp.Opps)
        AddNode(xmlNode, "DefOpp_Dsbl", DefOpp.Dsbl)

        If Not AddResolvedNames(xmlNode, New quameTo.PartDat, DefOpp.Part, True) Then
            Return Nothing
        End If
        If Not AddResolvedNames(xmlNode, New quameTo.TestDat, DefOpp.Test, True) Then
            Return Nothing
        End If

        If mblnFailure Then
            Return Nothing
        End If

        Return xmlNode

    End Function

    ''' <summary>
    ''' The parameter is named PartSN, but Visual Basic identifiers ignore case, and the element
    ''' names come from the literal strings, which spell it PartSn.
    ''' </summary>
    Private Function CreateUDIXml(ByVal PartSN As quameTo.PartSn) As XmlNode

        Dim xmlNode As XmlNode

        xmlNode = GetXMLHeader("UDI", "PartSn", ResolveUserName(PartSN.User), PartSN.Crtm.ToLocalTime, PartSN.Edtm.ToLocalTime)

        If mblnRouteByID Then
            AddNode(xmlNode, "PartSn_Sn", PartSN.Sn)
        End If
        AddNode(xmlNode, "PartSn_Name", PartSN.Name)
        ' Flag is written before Dsbl and before the part lookup, which passes True.
        AddNode(xmlNode, "PartSn_Flag", PartSN.Flag)
        AddNode(xmlNode, "PartSn_Dsbl", PartSN.Dsbl)

        If Not AddResolvedNames(xmlNode, New quameTo.PartDat, PartSN.Part, True) Then
            Return Nothing
        End If

        If mblnFailure Then
            Return Nothing
        End If

        Return xmlNode

    End Function

    ''' <summary>
    ''' Same steps as the MeasTyp overload, with the CacGrp_ prefix and Cagp as the optional
    ''' identifier.
    ''' </summary>
    Private Function CreateUDIXml(ByVal CacGrp As quameTo.CacGrp) As XmlNode

        Dim xmlNode As XmlNode

        xmlNode = GetXMLHeader("UDI", "CacGrp", ResolveUserName(CacGrp.User), CacGrp.Crtm.ToLocalTime, CacGrp.Edtm.ToLocalTime)

        If mblnRouteByID Then
            AddNode(xmlNode, "CacGrp_Cagp", CacGrp.Cagp)
        End If
        AddNode(xmlNode, "CacGrp_Name", CacGrp.Name)
        AddNode(xmlNode, "CacGrp_Text", CacGrp.Text)
        AddNode(xmlNode, "CacGrp_Abbr", CacGrp.Abbr)
        AddNode(xmlNode, "CacGrp_Fctr", CacGrp.Fctr)
        AddNode(xmlNode, "CacGrp_Dsbl", CacGrp.Dsbl)

        If mblnFailure Then
            Return Nothing
        End If

        Return xmlNode

    End Function

    ''' <summary>
    ''' Same shape as DescDat: group-style plain fields, then one reference to the owning CacGrp
    ''' passed with True.
    ''' </summary>
    Private Function CreateUDIXml(ByVal CacDat As quameTo.CacDat) As XmlNode

        Dim xmlNode As XmlNode

        xmlNode = GetXMLHeader("UDI", "CacDat", ResolveUserName(CacDat.User), CacDat.Crtm.ToLocalTime, CacDat.Edtm.ToLocalTime)

        If mblnRouteByID Then
            AddNode(xmlNode, "CacDat_Cac", CacDat.Cac)
        End If
        AddNode(xmlNode, "CacDat_Name", CacDat.Name)
        AddNode(xmlNode, "CacDat_Text", CacDat.Text)
        AddNode(xmlNode, "CacDat_Abbr", CacDat.Abbr)
        AddNode(xmlNode, "CacDat_Fctr", CacDat.Fctr)
        AddNode(xmlNode, "CacDat_Dsbl", CacDat.Dsbl)

        If Not AddResolvedNames(xmlNode, New quameTo.CacGrp, CacDat.Cagp, True) Then
            Return Nothing
        End If

        If mblnFailure Then
            Return Nothing
        End If

        Return xmlNode

    End Function

    ''' <summary>
    ''' The process-unit and process-group lookups both pass False. They run after every plain
    ''' field, and the unit lookup comes first.
    ''' </summary>
    Private Function CreateUDIXml(ByVal PrcsDat As quameTo.PrcsDat) As XmlNode

        Dim xmlNode As XmlNode

        xmlNode = GetXMLHeader("UDI", "PrcsDat", ResolveUserName(PrcsDat.User), PrcsDat.Crtm.ToLocalTime, PrcsDat.Edtm.ToLocalTime)

        If mblnRouteByID Then
            AddNode(xmlNode, "PrcsDat_Prcs", PrcsDat.Prcs)
        End If

        AddNode(xmlNode, "PrcsDat_Name", PrcsDat.Name)
        AddNode(xmlNode, "PrcsDat_Text", PrcsDat.Text)
        AddNode(xmlNode, "PrcsDat_Abbr", PrcsDat.Abbr)
        AddNode(xmlNode, "PrcsDat_Fctr", PrcsDat.Fctr)
        AddNode(xmlNode, "PrcsDat_Dsbl", PrcsDat.Dsbl)

        If Not AddResolvedNames(xmlNode, New quameTo.PrcsUnt, PrcsDat.Prut, False) Then
            Return Nothing
        End If
        If Not AddResolvedNames(xmlNode, New quameTo.PrcsGrp, PrcsDat.Prgp, False) Then
            Return Nothing
        End If

        If mblnFailure Then
            Return Nothing
        End If

        Return xmlNode

    End Function

    ''' <summary>
    ''' Eftm, Sttm and Fntm are written as stored, with no local-time conversion. The statistical
    ''' fields Mean through Swl are passed straight to AddNode.
    ''' </summary>
    Private Function CreateUDIXml(ByVal CtrlLim As quameTo.CtrlLim) As XmlNode

        Dim xmlNode As XmlNode

        xmlNode = GetXMLHeader("UDI", "CtrlLim", ResolveUserName(CtrlLim.User), CtrlLim.Crtm.ToLocalTime, CtrlLim.Edtm.ToLocalTime)

        If mblnRouteByID Then
            AddNode(xmlNode, "CtrlLim_Ctrl", CtrlLim.Ctrl)
        End If
        AddNode(xmlNode, "CtrlLim_Eftm", CtrlLim.Eftm)
        AddNode(xmlNode, "CtrlLim_Mean", CtrlLim.Mean)
        AddNode(xmlNode, "CtrlLim_Sp", CtrlLim.Sp)
        AddNode(xmlNode, "CtrlLim_Spl", CtrlLim.Spl)
        AddNode(xmlNode, "CtrlLim_Sw", CtrlLim.Sw)
        AddNode(xmlNode, "CtrlLim_Swl", CtrlLim.Swl)
        AddNode(xmlNode, "CtrlLim_Sttm", CtrlLim.Sttm)
        AddNode(xmlNode, "CtrlLim_Fntm", CtrlLim.Fntm)
        AddNode(xmlNode, "CtrlLim_Fctr", CtrlLim.Fctr)
        AddNode(xmlNode, "CtrlLim_Dsbl", CtrlLim.Dsbl)

        ' Part, process and test are looked up in that order with True. For example, a failed part
        ' lookup means the process and test references are never looked up.
        If Not AddResolvedNames(xmlNode, New quameTo.PartDat, CtrlLim.Part, True) Then
            Return Nothing
        End If
        If Not AddResolvedNames(xmlNode, New quameTo.PrcsDat, CtrlLim.Prcs, True) Then
            Return Nothing
        End If
        If Not AddResolvedNames(xmlNode, New quameTo.TestDat, CtrlLim.Test, True) Then
            Return Nothing
        End If

        If mblnFailure Then
            Return Nothing
        End If

        Return xmlNode

    End Function

    ''' <summary>
    ''' Most of the content comes from lookups. Six references, from part group through test, are
    ''' resolved before the plain Flag and Dsbl fields, all with False.
    ''' </summary>
    Private Function CreateUDIXml(ByVal SpcMail As quameTo.SpcMail) As XmlNode

        Dim xmlNode As XmlNode

        xmlNode = GetXMLHeader("UDI", "SpcMail", ResolveUserName(SpcMail.User), SpcMail.Crtm.ToLocalTime, SpcMail.Edtm.ToLocalTime)

        If mblnRouteByID Then
            AddNode(xmlNode, "SpcMail_Mail", SpcMail.Mail)
        End If

        ' The group and item lookups alternate: part group, part, process group, process, test
        ' group, test. A False at any step returns Nothing before the later ones run.
        If Not AddResolvedNames(xmlNode, New quameTo.PartGrp, SpcMail.Ptgp, False) Then
            Return Nothing
        End If
        If Not AddResolvedNames(xmlNode, New quameTo.PartDat, SpcMail.Part, False) Then
            Return Nothing
        End If
        If Not AddResolvedNames(xmlNode, New quameTo.PrcsGrp, SpcMail.Prgp, False) Then
            Return Nothing
        End If
        If Not AddResolvedNames(xmlNode, New quameTo.PrcsDat, SpcMail.Prcs, False) Then
            Return Nothing
        End If
        If Not AddResolvedNames(xmlNode, New quameTo.TestGrp, SpcMail.Tsgp, False) Then
            Return Nothing
        End If
        If Not AddResolvedNames(xmlNode, New quameTo.TestDat, SpcMail.Test, False) Then
            Return Nothing
        End If

        ' These plain fields are added only after all six optional-flag lookups have returned
        ' True.
        AddNode(xmlNode, "SpcMail_Flag", SpcMail.Flag)
        AddNode(xmlNode, "SpcMail_Dsbl", SpcMail.Dsbl)

        ' The employee reference is the only one here passed with True, and it is looked up after
        ' Flag and Dsbl.
        If Not AddResolvedNames(xmlNode, New quameTo.EmplInf, SpcMail.Empl, True) Then
            Return Nothing
        End If

        ' As in every overload, mblnFailure is read only once all fields and lookups are done.
        If mblnFailure Then
            Return Nothing
        End If

        Return xmlNode

    End Function

#End Region

End Class
