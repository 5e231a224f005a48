Imports BelviMex.Interop

Partial Public Class UDIReader

#Region " functions to create a detail string for each table's record "

    ''' <summary>
    ''' The compiler picks the overload from the declared type of the argument. A variable typed as
    ''' Object, or a bare Nothing literal, does not bind to a single overload, so callers must pass
    ''' a variable typed as the quameTo record.
    ''' </summary>
    Private Function GetRecordDetail(ByVal DivInf As quameTo.DivInf) As String
        ' The placeholder has no trailing vbNewLine, but a full block always ends with one. When
        ' several results are joined, the text after a Nothing record continues on the same line.
        If (DivInf Is Nothing) Then Return "<record empty>"
        ' Only the record itself is checked for Nothing. Every field goes through ToString(), so a
        ' field that is Nothing raises a NullReferenceException instead of printing an empty pair
        ' of quotes. Callers must pass records whose fields are all set.
        Return _
             "--- start of DivInf record ---" + vbNewLine + _
             "  DivInf.Div: '" + DivInf.Div.ToString() + "'" + vbNewLine + _
             "  DivInf.Crtm: '" + DivInf.Crtm.ToString() + "'" + vbNewLine + _
             "  DivInf.Edtm: '" + DivInf.Edtm.ToString() + "'" + vbNewLine + _
             "  DivInf.Co: '" + DivInf.Co.ToString() + "'" + vbNewLine + _
             "  DivInf.Name: '" + DivInf.Name.ToString() + "'" + vbNewLine + _
             "  DivInf.Text: '" + DivInf.Text.ToString() + "'" + vbNewLine + _
             "  DivInf.Abbr: '" + DivInf.Abbr.ToString() + "'" + vbNewLine + _
             "  DivInf.Fctr: '" + DivInf.Fctr.ToString() + "'" + vbNewLine + _
             "  DivInf.User: '" + DivInf.User.ToString() + "'" + vbNewLine + _
             "  DivInf.Dsbl: '" + DivInf.Dsbl.ToString() + "'" + vbNewLine + _
             "  DivInf.Rfc: '" + DivInf.Rfc.ToString() + "'" + vbNewLine + _
             "  DivInf.Trtm: '" + DivInf.Trtm.ToString() + "'" + vbNewLine + _
             "--- end of DivInf record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' This uses the same layout as the DivInf overload: a start line, one indented line per field,
    ''' and an end line. Every line ends in vbNewLine, which is a carriage return plus a line feed.
    ''' With 12 fields the block is 14 lines.
    ''' </summary>
    Private Function GetRecordDetail(ByVal SiteInf As quameTo.SiteInf) As String
        If (SiteInf Is Nothing) Then Return "<record empty>"
        ' Each value sits between single quotes so that an empty string shows as '' and leading or
        ' trailing spaces stay visible. For example, a Name of "A " prints as "  SiteInf.Name: 'A
        ' '".
        Return _
             "--- start of SiteInf record ---" + vbNewLine + _
             "  SiteInf.Site: '" + SiteInf.Site.ToString() + "'" + vbNewLine + _
             "  SiteInf.Crtm: '" + SiteInf.Crtm.ToString() + "'" + vbNewLine + _
             "  SiteInf.Edtm: '" + SiteInf.Edtm.ToString() + "'" + vbNewLine + _
             "  SiteInf.Div: '" + SiteInf.Div.ToString() + "'" + vbNewLine + _
             "  SiteInf.Name: '" + SiteInf.Name.ToString() + "'" + vbNewLine + _
             "  SiteInf.Text: '" + SiteInf.Text.ToString() + "'" + vbNewLine + _
             "  SiteInf.Abbr: '" + SiteInf.Abbr.ToString() + "'" + vbNewLine + _
             "  SiteInf.Fctr: '" + SiteInf.Fctr.ToString() + "'" + vbNewLine + _
             "  SiteInf.User: '" + SiteInf.User.ToString() + "'" + vbNewLine + _
             "  SiteInf.Dsbl: '" + SiteInf.Dsbl.ToString() + "'" + vbNewLine + _
             "  SiteInf.Rfc: '" + SiteInf.Rfc.ToString() + "'" + vbNewLine + _
             "  SiteInf.Trtm: '" + SiteInf.Trtm.ToString() + "'" + vbNewLine + _
             "--- end of SiteInf record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' The field lines keep the same order as the other overloads: key, Crtm, Edtm, then any extra
    ''' field, then Name through Trtm. Keeping this order lets blocks from different tables be
    ''' compared line by line.
    ''' </summary>
    Private Function GetRecordDetail(ByVal DeptInf As quameTo.DeptInf) As String
        If (DeptInf Is Nothing) Then Return "<record empty>"
        ' ToString() without a format follows the current culture, so any numeric or date field
        ' can print differently on machines with other regional settings.
        Return _
             "--- start of DeptInf record ---" + vbNewLine + _
             "  DeptInf.Dept: '" + DeptInf.Dept.ToString() + "'" + vbNewLine + _
             "  DeptInf.Crtm: '" + DeptInf.Crtm.ToString() + "'" + vbNewLine + _
             "  DeptInf.Edtm: '" + DeptInf.Edtm.ToString() + "'" + vbNewLine + _
             "  DeptInf.Site: '" + DeptInf.Site.ToString() + "'" + vbNewLine + _
             "  DeptInf.Name: '" + DeptInf.Name.ToString() + "'" + vbNewLine + _
             "  DeptInf.Text: '" + DeptInf.Text.ToString() + "'" + vbNewLine + _
             "  DeptInf.Abbr: '" + DeptInf.Abbr.ToString() + "'" + vbNewLine + _
             "  DeptInf.Fctr: '" + DeptInf.Fctr.ToString() + "'" + vbNewLine + _
             "  DeptInf.User: '" + DeptInf.User.ToString() + "'" + vbNewLine + _
             "  DeptInf.Dsbl: '" + DeptInf.Dsbl.ToString() + "'" + vbNewLine + _
             "  DeptInf.Rfc: '" + DeptInf.Rfc.ToString() + "'" + vbNewLine + _
             "  DeptInf.Trtm: '" + DeptInf.Trtm.ToString() + "'" + vbNewLine + _
             "--- end of DeptInf record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' EmplInf lists Epid, Email and Stat in place of Text and Abbr, so its block has 13 field
    ''' lines and 15 lines in all.
    ''' </summary>
    Private Function GetRecordDetail(ByVal EmplInf As quameTo.EmplInf) As String
        If (EmplInf Is Nothing) Then Return "<record empty>"
        ' The labels are literal text and are not tied to the property names. Renaming or adding a
        ' property means editing the matching label line by hand, and the start and end markers
        ' must name the same type.
        Return _
             "--- start of EmplInf record ---" + vbNewLine + _
             "  EmplInf.Empl: '" + EmplInf.Empl.ToString() + "'" + vbNewLine + _
             "  EmplInf.Crtm: '" + EmplInf.Crtm.ToString() + "'" + vbNewLine + _
             "  EmplInf.Edtm: '" + EmplInf.Edtm.ToString() + "'" + vbNewLine + _
             "  EmplInf.Dept: '" + EmplInf.Dept.ToString() + "'" + vbNewLine + _
             "  EmplInf.Name: '" + EmplInf.Name.ToString() + "'" + vbNewLine + _
             "  EmplInf.Epid: '" + EmplInf.Epid.ToString() + "'" + vbNewLine + _
             "  EmplInf.Email: '" + EmplInf.Email.ToString() + "'" + vbNewLine + _
             "  EmplInf.Stat: '" + EmplInf.Stat.ToString() + "'" + vbNewLine + _
             "  EmplInf.Fctr: '" + EmplInf.Fctr.ToString() + "'" + vbNewLine + _
             "  EmplInf.User: '" + EmplInf.User.ToString() + "'" + vbNewLine + _
             "  EmplInf.Dsbl: '" + EmplInf.Dsbl.ToString() + "'" + vbNewLine + _
             "  EmplInf.Rfc: '" + EmplInf.Rfc.ToString() + "'" + vbNewLine + _
             "  EmplInf.Trtm: '" + EmplInf.Trtm.ToString() + "'" + vbNewLine + _
             "--- end of EmplInf record ---" + vbNewLine
    End Function

    Private Function GetRecordDetail(ByVal AreaInf As quameTo.AreaInf) As String
        ' Every overload returns this same placeholder text, so the output alone does not show
        ' which table the missing record came from.
        If (AreaInf Is Nothing) Then Return "<record empty>"
        Return _
             "--- start of AreaInf record ---" + vbNewLine + _
             "  AreaInf.Area: '" + AreaInf.Area.ToString() + "'" + vbNewLine + _
             "  AreaInf.Crtm: '" + AreaInf.Crtm.ToString() + "'" + vbNewLine + _
             "  AreaInf.Edtm: '" + AreaInf.Edtm.ToString() + "'" + vbNewLine + _
             "  AreaInf.Dept: '" + AreaInf.Dept.ToString() + "'" + vbNewLine + _
             "  AreaInf.Name: '" + AreaInf.Name.ToString() + "'" + vbNewLine + _
             "  AreaInf.Text: '" + AreaInf.Text.ToString() + "'" + vbNewLine + _
             "  AreaInf.Abbr: '" + AreaInf.Abbr.ToString() + "'" + vbNewLine + _
             "  AreaInf.Fctr: '" + AreaInf.Fctr.ToString() + "'" + vbNewLine + _
             "  AreaInf.User: '" + AreaInf.User.ToString() + "'" + vbNewLine + _
             "  AreaInf.Dsbl: '" + AreaInf.Dsbl.ToString() + "'" + vbNewLine + _
             "  AreaInf.Rfc: '" + AreaInf.Rfc.ToString() + "'" + vbNewLine + _
             "  AreaInf.Trtm: '" + AreaInf.Trtm.ToString() + "'" + vbNewLine + _
             "--- end of AreaInf record ---" + vbNewLine
    End Function

    Private Function GetRecordDetail(ByVal PrcsUnt As quameTo.PrcsUnt) As String
        If (PrcsUnt Is Nothing) Then Return "<record empty>"
        ' The line prefix is the type name PrcsUnt, while the first field is Prut. A search of the
        ' output by field name alone will not match the prefix.
        Return _
             "--- start of PrcsUnt record ---" + vbNewLine + _
             "  PrcsUnt.Prut: '" + PrcsUnt.Prut.ToString() + "'" + vbNewLine + _
             "  PrcsUnt.Crtm: '" + PrcsUnt.Crtm.ToString() + "'" + vbNewLine + _
             "  PrcsUnt.Edtm: '" + PrcsUnt.Edtm.ToString() + "'" + vbNewLine + _
             "  PrcsUnt.Area: '" + PrcsUnt.Area.ToString() + "'" + vbNewLine + _
             "  PrcsUnt.Name: '" + PrcsUnt.Name.ToString() + "'" + vbNewLine + _
             "  PrcsUnt.Text: '" + PrcsUnt.Text.ToString() + "'" + vbNewLine + _
             "  PrcsUnt.Abbr: '" + PrcsUnt.Abbr.ToString() + "'" + vbNewLine + _
             "  PrcsUnt.Fctr: '" + PrcsUnt.Fctr.ToString() + "'" + vbNewLine + _
             "  PrcsUnt.User: '" + PrcsUnt.User.ToString() + "'" + vbNewLine + _
             "  PrcsUnt.Dsbl: '" + PrcsUnt.Dsbl.ToString() + "'" + vbNewLine + _
             "  PrcsUnt.Rfc: '" + PrcsUnt.Rfc.ToString() + "'" + vbNewLine + _
             "  PrcsUnt.Trtm: '" + PrcsUnt.Trtm.ToString() + "'" + vbNewLine + _
             "--- end of PrcsUnt record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' UnitTyp and the overloads after it, except ShftDat, have no extra field between Edtm and
    ''' Name. That gives 11 field lines and 13 lines in all.
    ''' </summary>
    Private Function GetRecordDetail(ByVal UnitTyp As quameTo.UnitTyp) As String
        If (UnitTyp Is Nothing) Then Return "<record empty>"
        Return _
             "--- start of UnitTyp record ---" + vbNewLine + _
             "  UnitTyp.Utyp: '" + UnitTyp.Utyp.ToString() + "'" + vbNewLine + _
             "  UnitTyp.Crtm: '" + UnitTyp.Crtm.ToString() + "'" + vbNewLine + _
             "  UnitTyp.Edtm: '" + UnitTyp.Edtm.ToString() + "'" + vbNewLine + _
             "  UnitTyp.Name: '" + UnitTyp.Name.ToString() + "'" + vbNewLine + _
             "  UnitTyp.Text: '" + UnitTyp.Text.ToString() + "'" + vbNewLine + _
             "  UnitTyp.Abbr: '" + UnitTyp.Abbr.ToString() + "'" + vbNewLine + _
             "  UnitTyp.Fctr: '" + UnitTyp.Fctr.ToString() + "'" + vbNewLine + _
             "  UnitTyp.User: '" + UnitTyp.User.ToString() + "'" + vbNewLine + _
             "  UnitTyp.Dsbl: '" + UnitTyp.Dsbl.ToString() + "'" + vbNewLine + _
             "  UnitTyp.Rfc: '" + UnitTyp.Rfc.ToString() + "'" + vbNewLine + _
             "  UnitTyp.Trtm: '" + UnitTyp.Trtm.ToString() + "'" + vbNewLine + _
             "--- end of UnitTyp record ---" + vbNewLine
    End Function

    Private Function GetRecordDetail(ByVal TestGrp As quameTo.TestGrp) As String
        If (TestGrp Is Nothing) Then Return "<record empty>"
        Return _
             "--- start of TestGrp record ---" + vbNewLine + _
             "  TestGrp.Tsgp: '" + TestGrp.Tsgp.ToString() + "'" + vbNewLine + _
             "  TestGrp.Crtm: '" + TestGrp.Crtm.ToString() + "'" + vbNewLine + _
             "  TestGrp.Edtm: '" + TestGrp.Edtm.ToString() + "'" + vbNewLine + _
             "  TestGrp.Name: '" + TestGrp.Name.ToString() + "'" + vbNewLine + _
             "  TestGrp.Text: '" + TestGrp.Text.ToString() + "'" + vbNewLine + _
             "  TestGrp.Abbr: '" + TestGrp.Abbr.ToString() + "'" + vbNewLine + _
             "  TestGrp.Fctr: '" + TestGrp.Fctr.ToString() + "'" + vbNewLine + _
             "  TestGrp.User: '" + TestGrp.User.ToString() + "'" + vbNewLine + _
             "  TestGrp.Dsbl: '" + TestGrp.Dsbl.ToString() + "'" + vbNewLine + _
             "  TestGrp.Rfc: '" + TestGrp.Rfc.ToString() + "'" + vbNewLine + _
             "  TestGrp.Trtm: '" + TestGrp.Trtm.ToString() + "'" + vbNewLine + _
             "--- end of TestGrp record ---" + vbNewLine
    End Function

    Private Function GetRecordDetail(ByVal ShftGrp As quameTo.ShftGrp) As String
        If (ShftGrp Is Nothing) Then Return "<record empty>"
        Return _
             "--- start of ShftGrp record ---" + vbNewLine + _
             "  ShftGrp.Shgp: '" + ShftGrp.Shgp.ToString() + "'" + vbNewLine + _
             "  ShftGrp.Crtm: '" + ShftGrp.Crtm.ToString() + "'" + vbNewLine + _
             "  ShftGrp.Edtm: '" + ShftGrp.Edtm.ToString() + "'" + vbNewLine + _
             "  ShftGrp.Name: '" + ShftGrp.Name.ToString() + "'" + vbNewLine + _
             "  ShftGrp.Text: '" + ShftGrp.Text.ToString() + "'" + vbNewLine + _
             "  ShftGrp.Abbr: '" + ShftGrp.Abbr.ToString() + "'" + vbNewLine + _
             "  ShftGrp.Fctr: '" + ShftGrp.Fctr.ToString() + "'" + vbNewLine + _
             "  ShftGrp.User: '" + ShftGrp.User.ToString() + "'" + vbNewLine + _
             "  ShftGrp.Dsbl: '" + ShftGrp.Dsbl.ToString() + "'" + vbNewLine + _
             "  ShftGrp.Rfc: '" + ShftGrp.Rfc.ToString() + "'" + vbNewLine + _
             "  ShftGrp.Trtm: '" + ShftGrp.Trtm.ToString() + "'" + vbNewLine + _
             "--- end of ShftGrp record ---" + vbNewLine
    End Function

    Private Function GetRecordDetail(ByVal ShftDat As quameTo.ShftDat) As String
        If (ShftDat Is Nothing) Then Return "<record empty>"
        ' Shgp is printed right after Edtm, in the same position that Div, Site, Dept and Area
        ' take in the overloads above. It uses the same name that the ShftGrp overload prints as
        ' its first field.
        Return _
             "--- start of ShftDat record ---" + vbNewLine + _
             "  ShftDat.Shft: '" + ShftDat.Shft.ToString() + "'" + vbNewLine + _
             "  ShftDat.Crtm: '" + ShftDat.Crtm.ToString() + "'" + vbNewLine + _
             "  ShftDat.Edtm: '" + ShftDat.Edtm.ToString() + "'" + vbNewLine + _
             "  ShftDat.Shgp: '" + ShftDat.Shgp.ToString() + "'" + vbNewLine + _
             "  ShftDat.Name: '" + ShftDat.Name.ToString() + "'" + vbNewLine + _
             "  ShftDat.Text: '" + ShftDat.Text.ToString() + "'" + vbNewLine + _
             "  ShftDat.Abbr: '" + ShftDat.Abbr.ToString() + "'" + vbNewLine + _
             "  ShftDat.Fctr: '" + ShftDat.Fctr.ToString() + "'" + vbNewLine + _
             "  ShftDat.User: '" + ShftDat.User.ToString() + "'" + vbNewLine + _
             "  ShftDat.Dsbl: '" + ShftDat.Dsbl.ToString() + "'" + vbNewLine + _
             "  ShftDat.Rfc: '" + ShftDat.Rfc.ToString() + "'" + vbNewLine + _
             "  ShftDat.Trtm: '" + ShftDat.Trtm.ToString() + "'" + vbNewLine + _
             "--- end of ShftDat record ---" + vbNewLine
    End Function

    Private Function GetRecordDetail(ByVal PrcsGrp As quameTo.PrcsGrp) As String
        If (PrcsGrp Is Nothing) Then Return "<record empty>"
        Return _
             "--- start of PrcsGrp record ---" + vbNewLine + _
             "  PrcsGrp.Prgp: '" + PrcsGrp.Prgp.ToString() + "'" + vbNewLine + _
             "  PrcsGrp.Crtm: '" + PrcsGrp.Crtm.ToString() + "'" + vbNewLine + _
             "  PrcsGrp.Edtm: '" + PrcsGrp.Edtm.ToString() + "'" + vbNewLine + _
             "  PrcsGrp.Name: '" + PrcsGrp.Name.ToString() + "'" + vbNewLine + _
             "  PrcsGrp.Text: '" + PrcsGrp.Text.ToString() + "'" + vbNewLine + _
             "  PrcsGrp.Abbr: '" + PrcsGrp.Abbr.ToString() + "'" + vbNewLine + _
             "  PrcsGrp.Fctr: '" + PrcsGrp.Fctr.ToString() + "'" + vbNewLine + _
             "  PrcsGrp.User: '" + PrcsGrp.User.ToString() + "'" + vbNewLine + _
             "  PrcsGrp.Dsbl: '" + PrcsGrp.Dsbl.ToString() + "'" + vbNewLine + _
             "  PrcsGrp.Rfc: '" + PrcsGrp.Rfc.ToString() + "'" + vbNewLine + _
             "  PrcsGrp.Trtm: '" + PrcsGrp.Trtm.ToString() + "'" + vbNewLine + _
             "--- end of PrcsGrp record ---" + vbNewLine
    End Function

    Private Function GetRecordDetail(ByVal PartGrp As quameTo.PartGrp) As String
        If (PartGrp Is Nothing) Then Return "<record empty>"
        Return _
             "--- start of PartGrp record ---" + vbNewLine + _
             "  PartGrp.Ptgp: '" + PartGrp.Ptgp.ToString() + "'" + vbNewLine + _
             "  PartGrp.Crtm: '" + PartGrp.Crtm.ToString() + "'" + vbNewLine + _
             "  PartGrp.Edtm: '" + PartGrp.Edtm.ToString() + "'" + vbNewLine + _
             "  PartGrp.Name: '" + PartGrp.Name.ToString() + "'" + vbNewLine + _
             "  PartGrp.Text: '" + PartGrp.Text.ToString() + "'" + vbNewLine + _
             "  PartGrp.Abbr: '" + PartGrp.Abbr.ToString() + "'" + vbNewLine + _
             "  PartGrp.Fctr: '" + PartGrp.Fctr.ToString() + "'" + vbNewLine + _
             "  PartGrp.User: '" + PartGrp.User.ToString() + "'" + vbNewLine + _
             "  PartGrp.Dsbl: '" + PartGrp.Dsbl.ToString() + "'" + vbNewLine + _
             "  PartGrp.Rfc: '" + PartGrp.Rfc.ToString() + "'" + vbNewLine + _
             "  PartGrp.Trtm: '" + PartGrp.Trtm.ToString() + "'" + vbNewLine + _
             "--- end of PartGrp record ---" + vbNewLine
    End Function

    Private Function GetRecordDetail(ByVal MeasTyp As quameTo.MeasTyp) As String
        If (MeasTyp Is Nothing) Then Return "<record empty>"
        Return _
             "--- start of MeasTyp record ---" + vbNewLine + _
             "  MeasTyp.Mtyp: '" + MeasTyp.Mtyp.ToString() + "'" + vbNewLine + _
             "  MeasTyp.Crtm: '" + MeasTyp.Crtm.ToString() + "'" + vbNewLine + _
             "  MeasTyp.Edtm: '" + MeasTyp.Edtm.ToString() + "'" + vbNewLine + _
             "  MeasTyp.Name: '" + MeasTyp.Name.ToString() + "'" + vbNewLine + _
             "  MeasTyp.Text: '" + MeasTyp.Text.ToString() + "'" + vbNewLine + _
             "  MeasTyp.Abbr: '" + MeasTyp.Abbr.ToString() + "'" + vbNewLine + _
             "  MeasTyp.Fctr: '" + MeasTyp.Fctr.ToString() + "'" + vbNewLine + _
             "  MeasTyp.User: '" + MeasTyp.User.ToString() + "'" + vbNewLine + _
             "  MeasTyp.Dsbl: '" + MeasTyp.Dsbl.ToString() + "'" + vbNewLine + _
             "  MeasTyp.Rfc: '" + MeasTyp.Rfc.ToString() + "'" + vbNewLine + _
             "  MeasTyp.Trtm: '" + MeasTyp.Trtm.ToString() + "'" + vbNewLine + _
             "--- end of MeasTyp record ---" + vbNewLine
    End Function

    Private Function GetRecordDetail(ByVal JobGrp As quameTo.JobGrp) As String
        If (JobGrp Is Nothing) Then Return "<record empty>"
        Return _
             "--- start of JobGrp record ---" + vbNewLine + _
             "  JobGrp.Jbgp: '" + JobGrp.Jbgp.ToString() + "'" + vbNewLine + _
             "  JobGrp.Crtm: '" + JobGrp.Crtm.ToString() + "'" + vbNewLine + _
             "  JobGrp.Edtm: '" + JobGrp.Edtm.ToString() + "'" + vbNewLine + _
             "  JobGrp.Name: '" + JobGrp.Name.ToString() + "'" + vbNewLine + _
             "  JobGrp.Text: '" + JobGrp.Text.ToString() + "'" + vbNewLine + _
             "  JobGrp.Abbr: '" + JobGrp.Abbr.ToString() + "'" + vbNewLine + _
             "  JobGrp.Fctr: '" + JobGrp.Fctr.ToString() + "'" + vbNewLine + _
             "  JobGrp.User: '" + JobGrp.User.ToString() + "'" + vbNewLine + _
             "  JobGrp.Dsbl: '" + JobGrp.Dsbl.ToString() + "'" + vbNewLine + _
             "  JobGrp.Rfc: '" + JobGrp.Rfc.ToString() + "'" + vbNewLine + _
             "  JobGrp.Trtm: '" + JobGrp.Trtm.ToString() + "'" + vbNewLine + _
             "--- end of JobGrp record ---" + vbNewLine
    End Function

#End Region

End Class
