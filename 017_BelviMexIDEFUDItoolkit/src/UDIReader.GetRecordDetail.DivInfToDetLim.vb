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
        ' The record is tested before any field is read, so a Nothing SiteInf costs no ToString()
        ' call and returns the 14-character placeholder. A set record returns a block of 12 field
        ' lines plus the start and end lines.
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
        ' The check runs before the first member access, so a DeptInf of Nothing cannot reach the
        ' field reads. Its Site line sits after Edtm and carries the same name as the key that the
        ' SiteInf overload prints first, so matching blocks can be paired by their quoted values.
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
        ' The test covers only the EmplInf reference itself. The Dept line after Edtm shares its
        ' name with the first field of the DeptInf block, and Empl is the name SpcMail prints
        ' among its own fields.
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

    ''' <summary>
    ''' The parameter carries the type's own name, so inside the body a name such as AreaInf.Area
    ''' reads the member of the argument. The type itself is reached only through the quameTo
    ''' qualifier in the signature.
    ''' </summary>
    Private Function GetRecordDetail(ByVal AreaInf As quameTo.AreaInf) As String
        ' Every overload returns this same placeholder text, so the output alone does not show
        ' which table the missing record came from.
        If (AreaInf Is Nothing) Then Return "<record empty>"
        ' With 12 field lines the block is 14 lines. The Dept value sits after Edtm and shares its
        ' name with the DeptInf key, so an AreaInf block can be tied to its DeptInf block by
        ' comparing the quoted text.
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

    ''' <summary>
    ''' No state is shared between these overloads. Each call builds its text from the argument
    ''' alone, so calls may come in any order and repeated calls on an unchanged record give
    ''' identical strings.
    ''' </summary>
    Private Function GetRecordDetail(ByVal PrcsUnt As quameTo.PrcsUnt) As String
        ' A Nothing record raises no exception here. A caller that must stop when a record is
        ' missing has to test the argument itself, because the placeholder comes back as an
        ' ordinary result.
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
        ' The UnitTyp test follows the same rule as the overloads above. Its key Utyp is also
        ' printed by PartLot and TestDat, which lets a reader look up the UnitTyp block that those
        ' records name.
        If (UnitTyp Is Nothing) Then Return "<record empty>"
        ' As a worked case, a UnitTyp whose Utyp.ToString() returns 5 gives the second line "
        ' UnitTyp.Utyp: '5'" followed by a carriage return and line feed. The eleven field lines
        ' and two markers make 13 lines.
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

    ''' <summary>
    ''' TestGrp's key field Tsgp also appears in the AccLink, SpcMail and TestDat blocks. Searching
    ''' the joined output for "Tsgp: '" followed by a value finds the group and every record that
    ''' names it.
    ''' </summary>
    Private Function GetRecordDetail(ByVal TestGrp As quameTo.TestGrp) As String
        ' A Nothing TestGrp ends the call at once. The single-quoted field lines below never run,
        ' so none of the 11 ToString() calls are made.
        If (TestGrp Is Nothing) Then Return "<record empty>"
        ' Every operand of + is a String, because each field passes through ToString(), so + joins
        ' text here. If a ToString() were removed from a numeric field, Visual Basic could try
        ' numeric conversion and addition instead under lax type checking. Keep the calls, or
        ' switch to &.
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

    ''' <summary>
    ''' ShftGrp is the group that the ShftDat overload names through its Shgp line. The two blocks
    ''' can be matched by that value.
    ''' </summary>
    Private Function GetRecordDetail(ByVal ShftGrp As quameTo.ShftGrp) As String
        ' Only this reference test guards the method. Any field that is itself Nothing is still
        ' read further down.
        If (ShftGrp Is Nothing) Then Return "<record empty>"
        ' The whole block is one expression, so it is built completely or not at all. If a later
        ' ToString() throws, the lines already joined are discarded and the caller gets the
        ' exception instead of a partial block.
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

    ''' <summary>
    ''' ShftDat is the one overload in the group from UnitTyp to JobGrp that carries a field between
    ''' Edtm and Name. That gives it 12 field lines instead of 11.
    ''' </summary>
    Private Function GetRecordDetail(ByVal ShftDat As quameTo.ShftDat) As String
        ' The placeholder returned for Nothing carries no type name. If several results are
        ' joined, a missing ShftDat can be told apart only by where it falls in the caller's
        ' sequence.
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

    ''' <summary>
    ''' The key Prgp reappears in the AccLink, PrcsDat and SpcMail blocks. Equal quoted values in
    ''' those blocks point back to the PrcsGrp block this method writes.
    ''' </summary>
    Private Function GetRecordDetail(ByVal PrcsGrp As quameTo.PrcsGrp) As String
        ' A Nothing PrcsGrp leaves the method before the concatenation. The placeholder carries no
        ' vbNewLine, unlike a full block.
        If (PrcsGrp Is Nothing) Then Return "<record empty>"
        ' The block has 11 field lines and 13 lines in all. The key, Crtm and Edtm take the first
        ' three field lines, then Name through Trtm follow in the same order as UnitTyp.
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

    ''' <summary>
    ''' PartGrp's key Ptgp also shows up in AccLink, PartDat and SpcMail output. The search key is
    ''' the label suffix "Ptgp: '".
    ''' </summary>
    Private Function GetRecordDetail(ByVal PartGrp As quameTo.PartGrp) As String
        ' The check returns before any member of PartGrp is touched. No field is read on a missing
        ' record.
        If (PartGrp Is Nothing) Then Return "<record empty>"
        ' Eleven field lines give a 13-line block. A PartGrp with every value empty still prints
        ' each line, as "  PartGrp.Name: ''", so the line count does not depend on the data.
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

    ''' <summary>
    ''' MeasTyp's key Mtyp is printed again inside each TestDat block. The two outputs meet on that
    ''' value.
    ''' </summary>
    Private Function GetRecordDetail(ByVal MeasTyp As quameTo.MeasTyp) As String
        ' Returning the placeholder here keeps a missing MeasTyp from reaching the 11 field reads
        ' below.
        If (MeasTyp Is Nothing) Then Return "<record empty>"
        ' A MeasTyp block is 13 lines long, including two marker lines that carry the type name.
        ' The label text must be edited alongside any change to the fields read.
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

    ''' <summary>
    ''' JobGrp's key Jbgp is printed again inside JobDat blocks. A JobDat can be traced to this
    ''' block through that value.
    ''' </summary>
    Private Function GetRecordDetail(ByVal JobGrp As quameTo.JobGrp) As String
        ' A Nothing JobGrp gives the placeholder. The caller receives a string in both the empty
        ' and the filled case.
        If (JobGrp Is Nothing) Then Return "<record empty>"
        ' With 11 field lines the result is 13 lines. This is the last overload whose field lines
        ' start with the key and then Crtm and Edtm.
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

    ''' <summary>
    ''' From AccDat onward, the field lines follow the alphabetical order of the field names rather
    ''' than starting with the key. Here, for example, Abbr comes first and the key-like Acc second.
    ''' Comparing positions between an AccDat block and the earlier blocks therefore does not line
    ''' up.
    ''' </summary>
    Private Function GetRecordDetail(ByVal AccDat As quameTo.AccDat) As String
        ' The AccDat reference is tested before the 13 field reads in the block below.
        If (AccDat Is Nothing) Then Return "<record empty>"
        ' The block has 13 field lines and 15 lines in all. The Acgp and Cagp values share names
        ' with the keys printed by the AccGrp and CacGrp overloads.
        Return _
             "--- start of AccDat record ---" + vbNewLine + _
             "  AccDat.Abbr: '" + AccDat.Abbr.ToString() + "'" + vbNewLine + _
             "  AccDat.Acc: '" + AccDat.Acc.ToString() + "'" + vbNewLine + _
             "  AccDat.Acgp: '" + AccDat.Acgp.ToString() + "'" + vbNewLine + _
             "  AccDat.Cagp: '" + AccDat.Cagp.ToString() + "'" + vbNewLine + _
             "  AccDat.Crtm: '" + AccDat.Crtm.ToString() + "'" + vbNewLine + _
             "  AccDat.Dsbl: '" + AccDat.Dsbl.ToString() + "'" + vbNewLine + _
             "  AccDat.Edtm: '" + AccDat.Edtm.ToString() + "'" + vbNewLine + _
             "  AccDat.Fctr: '" + AccDat.Fctr.ToString() + "'" + vbNewLine + _
             "  AccDat.Name: '" + AccDat.Name.ToString() + "'" + vbNewLine + _
             "  AccDat.Rfc: '" + AccDat.Rfc.ToString() + "'" + vbNewLine + _
             "  AccDat.Text: '" + AccDat.Text.ToString() + "'" + vbNewLine + _
             "  AccDat.Trtm: '" + AccDat.Trtm.ToString() + "'" + vbNewLine + _
             "  AccDat.User: '" + AccDat.User.ToString() + "'" + vbNewLine + _
             "--- end of AccDat record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' AccGrp prints its fields alphabetically. The key Acgp is the second line, after Abbr.
    ''' </summary>
    Private Function GetRecordDetail(ByVal AccGrp As quameTo.AccGrp) As String
        ' The placeholder return means no member of a missing AccGrp is read.
        If (AccGrp Is Nothing) Then Return "<record empty>"
        ' There are 11 field lines and 13 lines in all. Acgp here matches the Acgp line printed in
        ' the AccDat and AccLink blocks.
        Return _
             "--- start of AccGrp record ---" + vbNewLine + _
             "  AccGrp.Abbr: '" + AccGrp.Abbr.ToString() + "'" + vbNewLine + _
             "  AccGrp.Acgp: '" + AccGrp.Acgp.ToString() + "'" + vbNewLine + _
             "  AccGrp.Crtm: '" + AccGrp.Crtm.ToString() + "'" + vbNewLine + _
             "  AccGrp.Dsbl: '" + AccGrp.Dsbl.ToString() + "'" + vbNewLine + _
             "  AccGrp.Edtm: '" + AccGrp.Edtm.ToString() + "'" + vbNewLine + _
             "  AccGrp.Fctr: '" + AccGrp.Fctr.ToString() + "'" + vbNewLine + _
             "  AccGrp.Name: '" + AccGrp.Name.ToString() + "'" + vbNewLine + _
             "  AccGrp.Rfc: '" + AccGrp.Rfc.ToString() + "'" + vbNewLine + _
             "  AccGrp.Text: '" + AccGrp.Text.ToString() + "'" + vbNewLine + _
             "  AccGrp.Trtm: '" + AccGrp.Trtm.ToString() + "'" + vbNewLine + _
             "  AccGrp.User: '" + AccGrp.User.ToString() + "'" + vbNewLine + _
             "--- end of AccGrp record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' AccLink has no Abbr, Name, Text or Fctr line. Its fields are link values whose names match
    ''' the keys printed by AccGrp, PrcsGrp, PartGrp and TestGrp, plus Part, Prcs and Test.
    ''' </summary>
    Private Function GetRecordDetail(ByVal AccLink As quameTo.AccLink) As String
        ' A Nothing AccLink stops here. Otherwise all 14 of its fields must be non-Nothing for
        ' ToString() to succeed.
        If (AccLink Is Nothing) Then Return "<record empty>"
        ' With 14 field lines the block is 16 lines. The alphabetical order puts Link between Edtm
        ' and Part, so the value named Link is neither first nor last.
        Return _
             "--- start of AccLink record ---" + vbNewLine + _
             "  AccLink.Acgp: '" + AccLink.Acgp.ToString() + "'" + vbNewLine + _
             "  AccLink.Crtm: '" + AccLink.Crtm.ToString() + "'" + vbNewLine + _
             "  AccLink.Dsbl: '" + AccLink.Dsbl.ToString() + "'" + vbNewLine + _
             "  AccLink.Edtm: '" + AccLink.Edtm.ToString() + "'" + vbNewLine + _
             "  AccLink.Link: '" + AccLink.Link.ToString() + "'" + vbNewLine + _
             "  AccLink.Part: '" + AccLink.Part.ToString() + "'" + vbNewLine + _
             "  AccLink.Prcs: '" + AccLink.Prcs.ToString() + "'" + vbNewLine + _
             "  AccLink.Prgp: '" + AccLink.Prgp.ToString() + "'" + vbNewLine + _
             "  AccLink.Ptgp: '" + AccLink.Ptgp.ToString() + "'" + vbNewLine + _
             "  AccLink.Rfc: '" + AccLink.Rfc.ToString() + "'" + vbNewLine + _
             "  AccLink.Test: '" + AccLink.Test.ToString() + "'" + vbNewLine + _
             "  AccLink.Trtm: '" + AccLink.Trtm.ToString() + "'" + vbNewLine + _
             "  AccLink.Tsgp: '" + AccLink.Tsgp.ToString() + "'" + vbNewLine + _
             "  AccLink.User: '" + AccLink.User.ToString() + "'" + vbNewLine + _
             "--- end of AccLink record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' CacDat prints Cac and Cagp among its fields. Cagp shares its name with the first field after
    ''' Abbr in the CacGrp block.
    ''' </summary>
    Private Function GetRecordDetail(ByVal CacDat As quameTo.CacDat) As String
        ' The reference test guards only the record. Its 11 fields are read unguarded below.
        If (CacDat Is Nothing) Then Return "<record empty>"
        ' The block has 11 field lines and 13 lines in all. It has no Rfc line, so a search of the
        ' output for "Rfc: '" returns nothing from CacDat blocks.
        Return _
             "--- start of CacDat record ---" + vbNewLine + _
             "  CacDat.Abbr: '" + CacDat.Abbr.ToString() + "'" + vbNewLine + _
             "  CacDat.Cac: '" + CacDat.Cac.ToString() + "'" + vbNewLine + _
             "  CacDat.Cagp: '" + CacDat.Cagp.ToString() + "'" + vbNewLine + _
             "  CacDat.Crtm: '" + CacDat.Crtm.ToString() + "'" + vbNewLine + _
             "  CacDat.Dsbl: '" + CacDat.Dsbl.ToString() + "'" + vbNewLine + _
             "  CacDat.Edtm: '" + CacDat.Edtm.ToString() + "'" + vbNewLine + _
             "  CacDat.Fctr: '" + CacDat.Fctr.ToString() + "'" + vbNewLine + _
             "  CacDat.Name: '" + CacDat.Name.ToString() + "'" + vbNewLine + _
             "  CacDat.Text: '" + CacDat.Text.ToString() + "'" + vbNewLine + _
             "  CacDat.Trtm: '" + CacDat.Trtm.ToString() + "'" + vbNewLine + _
             "  CacDat.User: '" + CacDat.User.ToString() + "'" + vbNewLine + _
             "--- end of CacDat record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' CtrlLim starts with Crtm, because no field name sorts before it. Part, Prcs and Test appear
    ''' mid-block and share names with fields printed by other overloads.
    ''' </summary>
    Private Function GetRecordDetail(ByVal CtrlLim As quameTo.CtrlLim) As String
        ' A Nothing CtrlLim returns before any of its 19 fields are converted.
        If (CtrlLim Is Nothing) Then Return "<record empty>"
        ' Nineteen field lines make a 21-line block. The pairs Sp and Spl, and Sw and Swl, sit
        ' next to each other only because of the alphabetical order; Sttm falls between them.
        Return _
             "--- start of CtrlLim record ---" + vbNewLine + _
             "  CtrlLim.Crtm: '" + CtrlLim.Crtm.ToString() + "'" + vbNewLine + _
             "  CtrlLim.Ctrl: '" + CtrlLim.Ctrl.ToString() + "'" + vbNewLine + _
             "  CtrlLim.Dsbl: '" + CtrlLim.Dsbl.ToString() + "'" + vbNewLine + _
             "  CtrlLim.Edtm: '" + CtrlLim.Edtm.ToString() + "'" + vbNewLine + _
             "  CtrlLim.Eftm: '" + CtrlLim.Eftm.ToString() + "'" + vbNewLine + _
             "  CtrlLim.Fctr: '" + CtrlLim.Fctr.ToString() + "'" + vbNewLine + _
             "  CtrlLim.Fntm: '" + CtrlLim.Fntm.ToString() + "'" + vbNewLine + _
             "  CtrlLim.Mean: '" + CtrlLim.Mean.ToString() + "'" + vbNewLine + _
             "  CtrlLim.Part: '" + CtrlLim.Part.ToString() + "'" + vbNewLine + _
             "  CtrlLim.Prcs: '" + CtrlLim.Prcs.ToString() + "'" + vbNewLine + _
             "  CtrlLim.Rfc: '" + CtrlLim.Rfc.ToString() + "'" + vbNewLine + _
             "  CtrlLim.Sp: '" + CtrlLim.Sp.ToString() + "'" + vbNewLine + _
             "  CtrlLim.Spl: '" + CtrlLim.Spl.ToString() + "'" + vbNewLine + _
             "  CtrlLim.Sttm: '" + CtrlLim.Sttm.ToString() + "'" + vbNewLine + _
             "  CtrlLim.Sw: '" + CtrlLim.Sw.ToString() + "'" + vbNewLine + _
             "  CtrlLim.Swl: '" + CtrlLim.Swl.ToString() + "'" + vbNewLine + _
             "  CtrlLim.Test: '" + CtrlLim.Test.ToString() + "'" + vbNewLine + _
             "  CtrlLim.Trtm: '" + CtrlLim.Trtm.ToString() + "'" + vbNewLine + _
             "  CtrlLim.User: '" + CtrlLim.User.ToString() + "'" + vbNewLine + _
             "--- end of CtrlLim record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' DefDat's Dfgp line carries the same name as the key of the DefGrp block and a field of
    ''' TestDat. Val is the last line because it sorts after User.
    ''' </summary>
    Private Function GetRecordDetail(ByVal DefDat As quameTo.DefDat) As String
        ' The check keeps the 13 member reads below from running on a missing DefDat.
        If (DefDat Is Nothing) Then Return "<record empty>"
        ' Thirteen field lines plus two markers give 15 lines. Def, the field matching the type
        ' name, is the third line, after Abbr and Crtm.
        Return _
             "--- start of DefDat record ---" + vbNewLine + _
             "  DefDat.Abbr: '" + DefDat.Abbr.ToString() + "'" + vbNewLine + _
             "  DefDat.Crtm: '" + DefDat.Crtm.ToString() + "'" + vbNewLine + _
             "  DefDat.Def: '" + DefDat.Def.ToString() + "'" + vbNewLine + _
             "  DefDat.Dfgp: '" + DefDat.Dfgp.ToString() + "'" + vbNewLine + _
             "  DefDat.Dsbl: '" + DefDat.Dsbl.ToString() + "'" + vbNewLine + _
             "  DefDat.Edtm: '" + DefDat.Edtm.ToString() + "'" + vbNewLine + _
             "  DefDat.Fctr: '" + DefDat.Fctr.ToString() + "'" + vbNewLine + _
             "  DefDat.Name: '" + DefDat.Name.ToString() + "'" + vbNewLine + _
             "  DefDat.Rfc: '" + DefDat.Rfc.ToString() + "'" + vbNewLine + _
             "  DefDat.Text: '" + DefDat.Text.ToString() + "'" + vbNewLine + _
             "  DefDat.Trtm: '" + DefDat.Trtm.ToString() + "'" + vbNewLine + _
             "  DefDat.User: '" + DefDat.User.ToString() + "'" + vbNewLine + _
             "  DefDat.Val: '" + DefDat.Val.ToString() + "'" + vbNewLine + _
             "--- end of DefDat record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' DefGrp has the same alphabetical layout as AccGrp and CacGrp. Only the key line differs,
    ''' holding Dfgp where those hold Acgp or Cagp.
    ''' </summary>
    Private Function GetRecordDetail(ByVal DefGrp As quameTo.DefGrp) As String
        ' A missing DefGrp gives the shared placeholder text.
        If (DefGrp Is Nothing) Then Return "<record empty>"
        ' The block has 11 field lines and 13 lines in all. Because Dfgp sorts after Crtm, the key
        ' is the third field line, not the second.
        Return _
             "--- start of DefGrp record ---" + vbNewLine + _
             "  DefGrp.Abbr: '" + DefGrp.Abbr.ToString() + "'" + vbNewLine + _
             "  DefGrp.Crtm: '" + DefGrp.Crtm.ToString() + "'" + vbNewLine + _
             "  DefGrp.Dfgp: '" + DefGrp.Dfgp.ToString() + "'" + vbNewLine + _
             "  DefGrp.Dsbl: '" + DefGrp.Dsbl.ToString() + "'" + vbNewLine + _
             "  DefGrp.Edtm: '" + DefGrp.Edtm.ToString() + "'" + vbNewLine + _
             "  DefGrp.Fctr: '" + DefGrp.Fctr.ToString() + "'" + vbNewLine + _
             "  DefGrp.Name: '" + DefGrp.Name.ToString() + "'" + vbNewLine + _
             "  DefGrp.Rfc: '" + DefGrp.Rfc.ToString() + "'" + vbNewLine + _
             "  DefGrp.Text: '" + DefGrp.Text.ToString() + "'" + vbNewLine + _
             "  DefGrp.Trtm: '" + DefGrp.Trtm.ToString() + "'" + vbNewLine + _
             "  DefGrp.User: '" + DefGrp.User.ToString() + "'" + vbNewLine + _
             "--- end of DefGrp record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' DescDat prints both Desc and Dsgp. Dsgp shares its name with the key of the DescGrp block.
    ''' </summary>
    Private Function GetRecordDetail(ByVal DescDat As quameTo.DescDat) As String
        ' Only a Nothing record is turned into the placeholder. Empty field values still print as
        ' a pair of quotes.
        If (DescDat Is Nothing) Then Return "<record empty>"
        ' The block has 12 field lines and 14 lines in all. Desc sorts before Dsbl, and Dsgp after
        ' it, so the two key-like fields are split by the Dsbl line.
        Return _
             "--- start of DescDat record ---" + vbNewLine + _
             "  DescDat.Abbr: '" + DescDat.Abbr.ToString() + "'" + vbNewLine + _
             "  DescDat.Crtm: '" + DescDat.Crtm.ToString() + "'" + vbNewLine + _
             "  DescDat.Desc: '" + DescDat.Desc.ToString() + "'" + vbNewLine + _
             "  DescDat.Dsbl: '" + DescDat.Dsbl.ToString() + "'" + vbNewLine + _
             "  DescDat.Dsgp: '" + DescDat.Dsgp.ToString() + "'" + vbNewLine + _
             "  DescDat.Edtm: '" + DescDat.Edtm.ToString() + "'" + vbNewLine + _
             "  DescDat.Fctr: '" + DescDat.Fctr.ToString() + "'" + vbNewLine + _
             "  DescDat.Name: '" + DescDat.Name.ToString() + "'" + vbNewLine + _
             "  DescDat.Rfc: '" + DescDat.Rfc.ToString() + "'" + vbNewLine + _
             "  DescDat.Text: '" + DescDat.Text.ToString() + "'" + vbNewLine + _
             "  DescDat.Trtm: '" + DescDat.Trtm.ToString() + "'" + vbNewLine + _
             "  DescDat.User: '" + DescDat.User.ToString() + "'" + vbNewLine + _
             "--- end of DescDat record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' DescGrp is the group named by DescDat's Dsgp line. Its layout mirrors DefGrp with Dsgp in
    ''' place of Dfgp.
    ''' </summary>
    Private Function GetRecordDetail(ByVal DescGrp As quameTo.DescGrp) As String
        ' The early return leaves the 11 field reads of DescGrp unreached for Nothing.
        If (DescGrp Is Nothing) Then Return "<record empty>"
        ' With 11 field lines the block is 13 lines. Dsgp sorts after Dsbl, so here the key is the
        ' fourth field line.
        Return _
             "--- start of DescGrp record ---" + vbNewLine + _
             "  DescGrp.Abbr: '" + DescGrp.Abbr.ToString() + "'" + vbNewLine + _
             "  DescGrp.Crtm: '" + DescGrp.Crtm.ToString() + "'" + vbNewLine + _
             "  DescGrp.Dsbl: '" + DescGrp.Dsbl.ToString() + "'" + vbNewLine + _
             "  DescGrp.Dsgp: '" + DescGrp.Dsgp.ToString() + "'" + vbNewLine + _
             "  DescGrp.Edtm: '" + DescGrp.Edtm.ToString() + "'" + vbNewLine + _
             "  DescGrp.Fctr: '" + DescGrp.Fctr.ToString() + "'" + vbNewLine + _
             "  DescGrp.Name: '" + DescGrp.Name.ToString() + "'" + vbNewLine + _
             "  DescGrp.Rfc: '" + DescGrp.Rfc.ToString() + "'" + vbNewLine + _
             "  DescGrp.Text: '" + DescGrp.Text.ToString() + "'" + vbNewLine + _
             "  DescGrp.Trtm: '" + DescGrp.Trtm.ToString() + "'" + vbNewLine + _
             "  DescGrp.User: '" + DescGrp.User.ToString() + "'" + vbNewLine + _
             "--- end of DescGrp record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' DetLim has neither Name nor Text. Its fields include Aflag and Eflag, which also appear in
    ''' NccLim and SpecLim, plus Part and Test.
    ''' </summary>
    Private Function GetRecordDetail(ByVal DetLim As quameTo.DetLim) As String
        ' A Nothing DetLim yields the placeholder. All 13 fields are read only for a real record.
        If (DetLim Is Nothing) Then Return "<record empty>"
        ' Thirteen field lines give 15 lines. Ldl and Udl are separated by most of the block
        ' because L and U sort far apart.
        Return _
             "--- start of DetLim record ---" + vbNewLine + _
             "  DetLim.Aflag: '" + DetLim.Aflag.ToString() + "'" + vbNewLine + _
             "  DetLim.Crtm: '" + DetLim.Crtm.ToString() + "'" + vbNewLine + _
             "  DetLim.Dsbl: '" + DetLim.Dsbl.ToString() + "'" + vbNewLine + _
             "  DetLim.Edtm: '" + DetLim.Edtm.ToString() + "'" + vbNewLine + _
             "  DetLim.Eflag: '" + DetLim.Eflag.ToString() + "'" + vbNewLine + _
             "  DetLim.Id: '" + DetLim.Id.ToString() + "'" + vbNewLine + _
             "  DetLim.Ldl: '" + DetLim.Ldl.ToString() + "'" + vbNewLine + _
             "  DetLim.Part: '" + DetLim.Part.ToString() + "'" + vbNewLine + _
             "  DetLim.Rfc: '" + DetLim.Rfc.ToString() + "'" + vbNewLine + _
             "  DetLim.Test: '" + DetLim.Test.ToString() + "'" + vbNewLine + _
             "  DetLim.Trtm: '" + DetLim.Trtm.ToString() + "'" + vbNewLine + _
             "  DetLim.Udl: '" + DetLim.Udl.ToString() + "'" + vbNewLine + _
             "  DetLim.User: '" + DetLim.User.ToString() + "'" + vbNewLine + _
             "--- end of DetLim record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' JobDat carries Jbgp and Site, whose names match the keys printed by JobGrp and SiteInf. Its
    ''' own Job value is named again by JobDsc, JobOp, NccLim, SpecLim and JobSum.
    ''' </summary>
    Private Function GetRecordDetail(ByVal JobDat As quameTo.JobDat) As String
        ' The reference test is the only guard. A JobDat with any field set to Nothing still fails
        ' in the concatenation.
        If (JobDat Is Nothing) Then Return "<record empty>"
        ' Seventeen field lines make a 19-line block. Jbgp precedes Job because b sorts before o
        ' in the second letter.
        Return _
             "--- start of JobDat record ---" + vbNewLine + _
             "  JobDat.Abbr: '" + JobDat.Abbr.ToString() + "'" + vbNewLine + _
             "  JobDat.Crtm: '" + JobDat.Crtm.ToString() + "'" + vbNewLine + _
             "  JobDat.Dsbl: '" + JobDat.Dsbl.ToString() + "'" + vbNewLine + _
             "  JobDat.Edtm: '" + JobDat.Edtm.ToString() + "'" + vbNewLine + _
             "  JobDat.Fctr: '" + JobDat.Fctr.ToString() + "'" + vbNewLine + _
             "  JobDat.Fntm: '" + JobDat.Fntm.ToString() + "'" + vbNewLine + _
             "  JobDat.Hold: '" + JobDat.Hold.ToString() + "'" + vbNewLine + _
             "  JobDat.Jbgp: '" + JobDat.Jbgp.ToString() + "'" + vbNewLine + _
             "  JobDat.Job: '" + JobDat.Job.ToString() + "'" + vbNewLine + _
             "  JobDat.Name: '" + JobDat.Name.ToString() + "'" + vbNewLine + _
             "  JobDat.Rfc: '" + JobDat.Rfc.ToString() + "'" + vbNewLine + _
             "  JobDat.Site: '" + JobDat.Site.ToString() + "'" + vbNewLine + _
             "  JobDat.Stat: '" + JobDat.Stat.ToString() + "'" + vbNewLine + _
             "  JobDat.Sttm: '" + JobDat.Sttm.ToString() + "'" + vbNewLine + _
             "  JobDat.Text: '" + JobDat.Text.ToString() + "'" + vbNewLine + _
             "  JobDat.Trtm: '" + JobDat.Trtm.ToString() + "'" + vbNewLine + _
             "  JobDat.User: '" + JobDat.User.ToString() + "'" + vbNewLine + _
             "--- end of JobDat record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' JobDsc is one of the five smallest blocks, with 9 field lines and 11 lines in all. It links
    ''' to JobDat through its Job line.
    ''' </summary>
    Private Function GetRecordDetail(ByVal JobDsc As quameTo.JobDsc) As String
        ' The placeholder return keeps the Desc and Jbds reads from running when no record is
        ' given.
        If (JobDsc Is Nothing) Then Return "<record empty>"
        ' Desc sorts before Dsbl, so it is the second field line. Jbds and Job follow Edtm in that
        ' order.
        Return _
             "--- start of JobDsc record ---" + vbNewLine + _
             "  JobDsc.Crtm: '" + JobDsc.Crtm.ToString() + "'" + vbNewLine + _
             "  JobDsc.Desc: '" + JobDsc.Desc.ToString() + "'" + vbNewLine + _
             "  JobDsc.Dsbl: '" + JobDsc.Dsbl.ToString() + "'" + vbNewLine + _
             "  JobDsc.Edtm: '" + JobDsc.Edtm.ToString() + "'" + vbNewLine + _
             "  JobDsc.Jbds: '" + JobDsc.Jbds.ToString() + "'" + vbNewLine + _
             "  JobDsc.Job: '" + JobDsc.Job.ToString() + "'" + vbNewLine + _
             "  JobDsc.Rfc: '" + JobDsc.Rfc.ToString() + "'" + vbNewLine + _
             "  JobDsc.Trtm: '" + JobDsc.Trtm.ToString() + "'" + vbNewLine + _
             "  JobDsc.User: '" + JobDsc.User.ToString() + "'" + vbNewLine + _
             "--- end of JobDsc record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' JobOp prints Closed and Opened along with Opno. Its Jbop value is the one that JobOpDsc,
    ''' JobOpLot and JobOpPrcs print under the same name.
    ''' </summary>
    Private Function GetRecordDetail(ByVal JobOp As quameTo.JobOp) As String
        ' A Nothing JobOp stops here before any of its 14 fields are converted.
        If (JobOp Is Nothing) Then Return "<record empty>"
        ' Fourteen field lines give 16 lines. The block has no Fctr and no Rfc line, so it is not
        ' aligned with AccDat-style blocks at those positions.
        Return _
             "--- start of JobOp record ---" + vbNewLine + _
             "  JobOp.Abbr: '" + JobOp.Abbr.ToString() + "'" + vbNewLine + _
             "  JobOp.Closed: '" + JobOp.Closed.ToString() + "'" + vbNewLine + _
             "  JobOp.Crtm: '" + JobOp.Crtm.ToString() + "'" + vbNewLine + _
             "  JobOp.Dsbl: '" + JobOp.Dsbl.ToString() + "'" + vbNewLine + _
             "  JobOp.Edtm: '" + JobOp.Edtm.ToString() + "'" + vbNewLine + _
             "  JobOp.Jbop: '" + JobOp.Jbop.ToString() + "'" + vbNewLine + _
             "  JobOp.Job: '" + JobOp.Job.ToString() + "'" + vbNewLine + _
             "  JobOp.Name: '" + JobOp.Name.ToString() + "'" + vbNewLine + _
             "  JobOp.Opened: '" + JobOp.Opened.ToString() + "'" + vbNewLine + _
             "  JobOp.Opno: '" + JobOp.Opno.ToString() + "'" + vbNewLine + _
             "  JobOp.Part: '" + JobOp.Part.ToString() + "'" + vbNewLine + _
             "  JobOp.Text: '" + JobOp.Text.ToString() + "'" + vbNewLine + _
             "  JobOp.Trtm: '" + JobOp.Trtm.ToString() + "'" + vbNewLine + _
             "  JobOp.User: '" + JobOp.User.ToString() + "'" + vbNewLine + _
             "--- end of JobOp record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' JobOpDsc has the same 9-field shape as JobDsc, with Jbop and Jods where JobDsc has Jbds and
    ''' Job.
    ''' </summary>
    Private Function GetRecordDetail(ByVal JobOpDsc As quameTo.JobOpDsc) As String
        ' The record is checked before any field, and nothing else about it is validated.
        If (JobOpDsc Is Nothing) Then Return "<record empty>"
        ' The result is 11 lines. Jbop is the fifth field line, after Crtm, Desc, Dsbl and Edtm.
        Return _
             "--- start of JobOpDsc record ---" + vbNewLine + _
             "  JobOpDsc.Crtm: '" + JobOpDsc.Crtm.ToString() + "'" + vbNewLine + _
             "  JobOpDsc.Desc: '" + JobOpDsc.Desc.ToString() + "'" + vbNewLine + _
             "  JobOpDsc.Dsbl: '" + JobOpDsc.Dsbl.ToString() + "'" + vbNewLine + _
             "  JobOpDsc.Edtm: '" + JobOpDsc.Edtm.ToString() + "'" + vbNewLine + _
             "  JobOpDsc.Jbop: '" + JobOpDsc.Jbop.ToString() + "'" + vbNewLine + _
             "  JobOpDsc.Jods: '" + JobOpDsc.Jods.ToString() + "'" + vbNewLine + _
             "  JobOpDsc.Rfc: '" + JobOpDsc.Rfc.ToString() + "'" + vbNewLine + _
             "  JobOpDsc.Trtm: '" + JobOpDsc.Trtm.ToString() + "'" + vbNewLine + _
             "  JobOpDsc.User: '" + JobOpDsc.User.ToString() + "'" + vbNewLine + _
             "--- end of JobOpDsc record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' JobOpLot joins a Jbop value with a Lot value. Lot shares its name with a field printed by
    ''' the PartLot, LotSum, NccLim and SpecLim overloads.
    ''' </summary>
    Private Function GetRecordDetail(ByVal JobOpLot As quameTo.JobOpLot) As String
        ' For a missing JobOpLot, the placeholder comes back in place of the 11-line block.
        If (JobOpLot Is Nothing) Then Return "<record empty>"
        ' There are 9 field lines. Jolt sorts before Lot, so the two values sit on adjacent lines
        ' after Jbop.
        Return _
             "--- start of JobOpLot record ---" + vbNewLine + _
             "  JobOpLot.Crtm: '" + JobOpLot.Crtm.ToString() + "'" + vbNewLine + _
             "  JobOpLot.Dsbl: '" + JobOpLot.Dsbl.ToString() + "'" + vbNewLine + _
             "  JobOpLot.Edtm: '" + JobOpLot.Edtm.ToString() + "'" + vbNewLine + _
             "  JobOpLot.Jbop: '" + JobOpLot.Jbop.ToString() + "'" + vbNewLine + _
             "  JobOpLot.Jolt: '" + JobOpLot.Jolt.ToString() + "'" + vbNewLine + _
             "  JobOpLot.Lot: '" + JobOpLot.Lot.ToString() + "'" + vbNewLine + _
             "  JobOpLot.Rfc: '" + JobOpLot.Rfc.ToString() + "'" + vbNewLine + _
             "  JobOpLot.Trtm: '" + JobOpLot.Trtm.ToString() + "'" + vbNewLine + _
             "  JobOpLot.User: '" + JobOpLot.User.ToString() + "'" + vbNewLine + _
             "--- end of JobOpLot record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' JobOpPrcs pairs Jbop with Prcs. Prcs is a field name shared with CtrlLim, PartLot, PrcsDat
    ''' and several other overloads in this file.
    ''' </summary>
    Private Function GetRecordDetail(ByVal JobOpPrcs As quameTo.JobOpPrcs) As String
        ' Only the JobOpPrcs reference is tested. Its nine fields are read below.
        If (JobOpPrcs Is Nothing) Then Return "<record empty>"
        ' There are 9 field lines and 11 lines in all. The layout matches JobOpLot line for line
        ' except for Jopr and Prcs in place of Jolt and Lot.
        Return _
             "--- start of JobOpPrcs record ---" + vbNewLine + _
             "  JobOpPrcs.Crtm: '" + JobOpPrcs.Crtm.ToString() + "'" + vbNewLine + _
             "  JobOpPrcs.Dsbl: '" + JobOpPrcs.Dsbl.ToString() + "'" + vbNewLine + _
             "  JobOpPrcs.Edtm: '" + JobOpPrcs.Edtm.ToString() + "'" + vbNewLine + _
             "  JobOpPrcs.Jbop: '" + JobOpPrcs.Jbop.ToString() + "'" + vbNewLine + _
             "  JobOpPrcs.Jopr: '" + JobOpPrcs.Jopr.ToString() + "'" + vbNewLine + _
             "  JobOpPrcs.Prcs: '" + JobOpPrcs.Prcs.ToString() + "'" + vbNewLine + _
             "  JobOpPrcs.Rfc: '" + JobOpPrcs.Rfc.ToString() + "'" + vbNewLine + _
             "  JobOpPrcs.Trtm: '" + JobOpPrcs.Trtm.ToString() + "'" + vbNewLine + _
             "  JobOpPrcs.User: '" + JobOpPrcs.User.ToString() + "'" + vbNewLine + _
             "--- end of JobOpPrcs record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' LimTyp's Ltyp line shares its name with fields printed by NccLim and SpecLim. Otherwise the
    ''' block keeps the Abbr-first alphabetical layout of the group overloads.
    ''' </summary>
    Private Function GetRecordDetail(ByVal LimTyp As quameTo.LimTyp) As String
        ' A Nothing LimTyp yields the placeholder before the 11 reads.
        If (LimTyp Is Nothing) Then Return "<record empty>"
        ' Eleven field lines give 13 lines. Ltyp falls between Fctr and Name in the alphabetical
        ' order.
        Return _
             "--- start of LimTyp record ---" + vbNewLine + _
             "  LimTyp.Abbr: '" + LimTyp.Abbr.ToString() + "'" + vbNewLine + _
             "  LimTyp.Crtm: '" + LimTyp.Crtm.ToString() + "'" + vbNewLine + _
             "  LimTyp.Dsbl: '" + LimTyp.Dsbl.ToString() + "'" + vbNewLine + _
             "  LimTyp.Edtm: '" + LimTyp.Edtm.ToString() + "'" + vbNewLine + _
             "  LimTyp.Fctr: '" + LimTyp.Fctr.ToString() + "'" + vbNewLine + _
             "  LimTyp.Ltyp: '" + LimTyp.Ltyp.ToString() + "'" + vbNewLine + _
             "  LimTyp.Name: '" + LimTyp.Name.ToString() + "'" + vbNewLine + _
             "  LimTyp.Rfc: '" + LimTyp.Rfc.ToString() + "'" + vbNewLine + _
             "  LimTyp.Text: '" + LimTyp.Text.ToString() + "'" + vbNewLine + _
             "  LimTyp.Trtm: '" + LimTyp.Trtm.ToString() + "'" + vbNewLine + _
             "  LimTyp.User: '" + LimTyp.User.ToString() + "'" + vbNewLine + _
             "--- end of LimTyp record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' LotSum prints a set of statistics-named fields, such as Max, Mean and Min, and Pp and Ppk.
    ''' Lot and Test are names shared with other overloads; JobSum has the closest field set.
    ''' </summary>
    Private Function GetRecordDetail(ByVal LotSum As quameTo.LotSum) As String
        ' A Nothing LotSum stops here. The 27 field reads below run only for a real record.
        If (LotSum Is Nothing) Then Return "<record empty>"
        ' Twenty-seven field lines make a 29-line block. Against JobSum, this block has Lot and
        ' Ltsm but lacks Jbsm, Job, Part and Size, so 27 − 2 + 4 gives JobSum's 29.
        Return _
             "--- start of LotSum record ---" + vbNewLine + _
             "  LotSum.Cnt: '" + LotSum.Cnt.ToString() + "'" + vbNewLine + _
             "  LotSum.Crtm: '" + LotSum.Crtm.ToString() + "'" + vbNewLine + _
             "  LotSum.Dsbl: '" + LotSum.Dsbl.ToString() + "'" + vbNewLine + _
             "  LotSum.Edtm: '" + LotSum.Edtm.ToString() + "'" + vbNewLine + _
             "  LotSum.Eflag: '" + LotSum.Eflag.ToString() + "'" + vbNewLine + _
             "  LotSum.Evct: '" + LotSum.Evct.ToString() + "'" + vbNewLine + _
             "  LotSum.Fntm: '" + LotSum.Fntm.ToString() + "'" + vbNewLine + _
             "  LotSum.Lot: '" + LotSum.Lot.ToString() + "'" + vbNewLine + _
             "  LotSum.Lrl: '" + LotSum.Lrl.ToString() + "'" + vbNewLine + _
             "  LotSum.Lsl: '" + LotSum.Lsl.ToString() + "'" + vbNewLine + _
             "  LotSum.Ltsm: '" + LotSum.Ltsm.ToString() + "'" + vbNewLine + _
             "  LotSum.Max: '" + LotSum.Max.ToString() + "'" + vbNewLine + _
             "  LotSum.Mean: '" + LotSum.Mean.ToString() + "'" + vbNewLine + _
             "  LotSum.Min: '" + LotSum.Min.ToString() + "'" + vbNewLine + _
             "  LotSum.Oor: '" + LotSum.Oor.ToString() + "'" + vbNewLine + _
             "  LotSum.Oos: '" + LotSum.Oos.ToString() + "'" + vbNewLine + _
             "  LotSum.Pp: '" + LotSum.Pp.ToString() + "'" + vbNewLine + _
             "  LotSum.Ppk: '" + LotSum.Ppk.ToString() + "'" + vbNewLine + _
             "  LotSum.Rfc: '" + LotSum.Rfc.ToString() + "'" + vbNewLine + _
             "  LotSum.Sp: '" + LotSum.Sp.ToString() + "'" + vbNewLine + _
             "  LotSum.Sttm: '" + LotSum.Sttm.ToString() + "'" + vbNewLine + _
             "  LotSum.Tar: '" + LotSum.Tar.ToString() + "'" + vbNewLine + _
             "  LotSum.Test: '" + LotSum.Test.ToString() + "'" + vbNewLine + _
             "  LotSum.Trtm: '" + LotSum.Trtm.ToString() + "'" + vbNewLine + _
             "  LotSum.Url: '" + LotSum.Url.ToString() + "'" + vbNewLine + _
             "  LotSum.User: '" + LotSum.User.ToString() + "'" + vbNewLine + _
             "  LotSum.Usl: '" + LotSum.Usl.ToString() + "'" + vbNewLine + _
             "--- end of LotSum record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' NccLim prints several near-twin fields whose names differ by a trailing p, such as Mavl and
    ''' Mavlp, or T1u and T1up. Its Job, Lot, Ltyp, Part, Prcs, Ptrv and Test lines share names with
    ''' other overloads.
    ''' </summary>
    Private Function GetRecordDetail(ByVal NccLim As quameTo.NccLim) As String
        ' The reference test guards 30 field reads, the second-largest set in this file.
        If (NccLim Is Nothing) Then Return "<record empty>"
        ' Thirty field lines give 32 lines. There is no Rfc line; the T1 and T2 groups fall
        ' between Ptrv and Test in alphabetical order.
        Return _
             "--- start of NccLim record ---" + vbNewLine + _
             "  NccLim.Aflag: '" + NccLim.Aflag.ToString() + "'" + vbNewLine + _
             "  NccLim.Crtm: '" + NccLim.Crtm.ToString() + "'" + vbNewLine + _
             "  NccLim.Dsbl: '" + NccLim.Dsbl.ToString() + "'" + vbNewLine + _
             "  NccLim.Edtm: '" + NccLim.Edtm.ToString() + "'" + vbNewLine + _
             "  NccLim.Eflag: '" + NccLim.Eflag.ToString() + "'" + vbNewLine + _
             "  NccLim.Fctr: '" + NccLim.Fctr.ToString() + "'" + vbNewLine + _
             "  NccLim.Job: '" + NccLim.Job.ToString() + "'" + vbNewLine + _
             "  NccLim.Lot: '" + NccLim.Lot.ToString() + "'" + vbNewLine + _
             "  NccLim.Lsc: '" + NccLim.Lsc.ToString() + "'" + vbNewLine + _
             "  NccLim.Ltyp: '" + NccLim.Ltyp.ToString() + "'" + vbNewLine + _
             "  NccLim.Mavl: '" + NccLim.Mavl.ToString() + "'" + vbNewLine + _
             "  NccLim.Mavlp: '" + NccLim.Mavlp.ToString() + "'" + vbNewLine + _
             "  NccLim.Mavu: '" + NccLim.Mavu.ToString() + "'" + vbNewLine + _
             "  NccLim.Mavup: '" + NccLim.Mavup.ToString() + "'" + vbNewLine + _
             "  NccLim.Nccl: '" + NccLim.Nccl.ToString() + "'" + vbNewLine + _
             "  NccLim.Part: '" + NccLim.Part.ToString() + "'" + vbNewLine + _
             "  NccLim.Prcs: '" + NccLim.Prcs.ToString() + "'" + vbNewLine + _
             "  NccLim.Ptrv: '" + NccLim.Ptrv.ToString() + "'" + vbNewLine + _
             "  NccLim.T1l: '" + NccLim.T1l.ToString() + "'" + vbNewLine + _
             "  NccLim.T1lp: '" + NccLim.T1lp.ToString() + "'" + vbNewLine + _
             "  NccLim.T1u: '" + NccLim.T1u.ToString() + "'" + vbNewLine + _
             "  NccLim.T1up: '" + NccLim.T1up.ToString() + "'" + vbNewLine + _
             "  NccLim.T2l: '" + NccLim.T2l.ToString() + "'" + vbNewLine + _
             "  NccLim.T2lp: '" + NccLim.T2lp.ToString() + "'" + vbNewLine + _
             "  NccLim.T2u: '" + NccLim.T2u.ToString() + "'" + vbNewLine + _
             "  NccLim.T2up: '" + NccLim.T2up.ToString() + "'" + vbNewLine + _
             "  NccLim.Test: '" + NccLim.Test.ToString() + "'" + vbNewLine + _
             "  NccLim.Text: '" + NccLim.Text.ToString() + "'" + vbNewLine + _
             "  NccLim.Trtm: '" + NccLim.Trtm.ToString() + "'" + vbNewLine + _
             "  NccLim.User: '" + NccLim.User.ToString() + "'" + vbNewLine + _
             "--- end of NccLim record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' NetInf's key Net is the same name that WkstInf prints among its fields. A workstation block
    ''' can be traced to its NetInf block through it.
    ''' </summary>
    Private Function GetRecordDetail(ByVal NetInf As quameTo.NetInf) As String
        ' The placeholder is returned for Nothing without reading Net or any other member.
        If (NetInf Is Nothing) Then Return "<record empty>"
        ' The block has 11 field lines and 13 lines in all. Net falls after Name because "Na"
        ' sorts before "Ne".
        Return _
             "--- start of NetInf record ---" + vbNewLine + _
             "  NetInf.Abbr: '" + NetInf.Abbr.ToString() + "'" + vbNewLine + _
             "  NetInf.Crtm: '" + NetInf.Crtm.ToString() + "'" + vbNewLine + _
             "  NetInf.Dsbl: '" + NetInf.Dsbl.ToString() + "'" + vbNewLine + _
             "  NetInf.Edtm: '" + NetInf.Edtm.ToString() + "'" + vbNewLine + _
             "  NetInf.Fctr: '" + NetInf.Fctr.ToString() + "'" + vbNewLine + _
             "  NetInf.Name: '" + NetInf.Name.ToString() + "'" + vbNewLine + _
             "  NetInf.Net: '" + NetInf.Net.ToString() + "'" + vbNewLine + _
             "  NetInf.Rfc: '" + NetInf.Rfc.ToString() + "'" + vbNewLine + _
             "  NetInf.Text: '" + NetInf.Text.ToString() + "'" + vbNewLine + _
             "  NetInf.Trtm: '" + NetInf.Trtm.ToString() + "'" + vbNewLine + _
             "  NetInf.User: '" + NetInf.User.ToString() + "'" + vbNewLine + _
             "--- end of NetInf record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' PartDat prints Div and Ptgp, whose names match the keys of the DivInf and PartGrp blocks.
    ''' Its own Part value is named by many later overloads.
    ''' </summary>
    Private Function GetRecordDetail(ByVal PartDat As quameTo.PartDat) As String
        ' A Nothing PartDat returns the placeholder before the 13 reads.
        If (PartDat Is Nothing) Then Return "<record empty>"
        ' Thirteen field lines make 15 lines. Div sorts before Dsbl, so it is the third field
        ' line.
        Return _
             "--- start of PartDat record ---" + vbNewLine + _
             "  PartDat.Abbr: '" + PartDat.Abbr.ToString() + "'" + vbNewLine + _
             "  PartDat.Crtm: '" + PartDat.Crtm.ToString() + "'" + vbNewLine + _
             "  PartDat.Div: '" + PartDat.Div.ToString() + "'" + vbNewLine + _
             "  PartDat.Dsbl: '" + PartDat.Dsbl.ToString() + "'" + vbNewLine + _
             "  PartDat.Edtm: '" + PartDat.Edtm.ToString() + "'" + vbNewLine + _
             "  PartDat.Fctr: '" + PartDat.Fctr.ToString() + "'" + vbNewLine + _
             "  PartDat.Name: '" + PartDat.Name.ToString() + "'" + vbNewLine + _
             "  PartDat.Part: '" + PartDat.Part.ToString() + "'" + vbNewLine + _
             "  PartDat.Ptgp: '" + PartDat.Ptgp.ToString() + "'" + vbNewLine + _
             "  PartDat.Rfc: '" + PartDat.Rfc.ToString() + "'" + vbNewLine + _
             "  PartDat.Text: '" + PartDat.Text.ToString() + "'" + vbNewLine + _
             "  PartDat.Trtm: '" + PartDat.Trtm.ToString() + "'" + vbNewLine + _
             "  PartDat.User: '" + PartDat.User.ToString() + "'" + vbNewLine + _
             "--- end of PartDat record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' PartLot carries many fields: Lot, Part, Prcs, Site and Utyp link by name to other blocks,
    ''' along with Quantity, Size and Cost.
    ''' </summary>
    Private Function GetRecordDetail(ByVal PartLot As quameTo.PartLot) As String
        ' Only the PartLot reference is checked. Each of its 24 fields must be set for the
        ' concatenation to finish.
        If (PartLot Is Nothing) Then Return "<record empty>"
        ' Twenty-four field lines give a 26-line block. Ccpnt and Rcpnt, and Ctest and Rtest, land
        ' far apart because the order is by first letter.
        Return _
             "--- start of PartLot record ---" + vbNewLine + _
             "  PartLot.Abbr: '" + PartLot.Abbr.ToString() + "'" + vbNewLine + _
             "  PartLot.Ccpnt: '" + PartLot.Ccpnt.ToString() + "'" + vbNewLine + _
             "  PartLot.Closed: '" + PartLot.Closed.ToString() + "'" + vbNewLine + _
             "  PartLot.Cost: '" + PartLot.Cost.ToString() + "'" + vbNewLine + _
             "  PartLot.Crtm: '" + PartLot.Crtm.ToString() + "'" + vbNewLine + _
             "  PartLot.Ctest: '" + PartLot.Ctest.ToString() + "'" + vbNewLine + _
             "  PartLot.Dsbl: '" + PartLot.Dsbl.ToString() + "'" + vbNewLine + _
             "  PartLot.Edtm: '" + PartLot.Edtm.ToString() + "'" + vbNewLine + _
             "  PartLot.Fctr: '" + PartLot.Fctr.ToString() + "'" + vbNewLine + _
             "  PartLot.Hold: '" + PartLot.Hold.ToString() + "'" + vbNewLine + _
             "  PartLot.Lot: '" + PartLot.Lot.ToString() + "'" + vbNewLine + _
             "  PartLot.Name: '" + PartLot.Name.ToString() + "'" + vbNewLine + _
             "  PartLot.Part: '" + PartLot.Part.ToString() + "'" + vbNewLine + _
             "  PartLot.Prcs: '" + PartLot.Prcs.ToString() + "'" + vbNewLine + _
             "  PartLot.Quantity: '" + PartLot.Quantity.ToString() + "'" + vbNewLine + _
             "  PartLot.Rcpnt: '" + PartLot.Rcpnt.ToString() + "'" + vbNewLine + _
             "  PartLot.Rfc: '" + PartLot.Rfc.ToString() + "'" + vbNewLine + _
             "  PartLot.Rtest: '" + PartLot.Rtest.ToString() + "'" + vbNewLine + _
             "  PartLot.Site: '" + PartLot.Site.ToString() + "'" + vbNewLine + _
             "  PartLot.Size: '" + PartLot.Size.ToString() + "'" + vbNewLine + _
             "  PartLot.Text: '" + PartLot.Text.ToString() + "'" + vbNewLine + _
             "  PartLot.Trtm: '" + PartLot.Trtm.ToString() + "'" + vbNewLine + _
             "  PartLot.User: '" + PartLot.User.ToString() + "'" + vbNewLine + _
             "  PartLot.Utyp: '" + PartLot.Utyp.ToString() + "'" + vbNewLine + _
             "--- end of PartLot record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' PartRev's key Ptrv is printed by NccLim under the same name. SpecLim prints a Rev line
    ''' instead, so a search for "Ptrv: '" does not reach SpecLim blocks.
    ''' </summary>
    Private Function GetRecordDetail(ByVal PartRev As quameTo.PartRev) As String
        ' A Nothing PartRev returns early, before any of its 14 fields is read.
        If (PartRev Is Nothing) Then Return "<record empty>"
        ' Fourteen field lines give 16 lines. Fntm and Sttm are split by Name, Part, Ptrv and Rfc
        ' in the alphabetical order.
        Return _
             "--- start of PartRev record ---" + vbNewLine + _
             "  PartRev.Abbr: '" + PartRev.Abbr.ToString() + "'" + vbNewLine + _
             "  PartRev.Crtm: '" + PartRev.Crtm.ToString() + "'" + vbNewLine + _
             "  PartRev.Dsbl: '" + PartRev.Dsbl.ToString() + "'" + vbNewLine + _
             "  PartRev.Edtm: '" + PartRev.Edtm.ToString() + "'" + vbNewLine + _
             "  PartRev.Fctr: '" + PartRev.Fctr.ToString() + "'" + vbNewLine + _
             "  PartRev.Fntm: '" + PartRev.Fntm.ToString() + "'" + vbNewLine + _
             "  PartRev.Name: '" + PartRev.Name.ToString() + "'" + vbNewLine + _
             "  PartRev.Part: '" + PartRev.Part.ToString() + "'" + vbNewLine + _
             "  PartRev.Ptrv: '" + PartRev.Ptrv.ToString() + "'" + vbNewLine + _
             "  PartRev.Rfc: '" + PartRev.Rfc.ToString() + "'" + vbNewLine + _
             "  PartRev.Sttm: '" + PartRev.Sttm.ToString() + "'" + vbNewLine + _
             "  PartRev.Text: '" + PartRev.Text.ToString() + "'" + vbNewLine + _
             "  PartRev.Trtm: '" + PartRev.Trtm.ToString() + "'" + vbNewLine + _
             "  PartRev.User: '" + PartRev.User.ToString() + "'" + vbNewLine + _
             "--- end of PartRev record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' PrcsDat prints Prgp and Prut, whose names match the first fields of the PrcsGrp and PrcsUnt
    ''' blocks. Its own Prcs is named by many other records.
    ''' </summary>
    Private Function GetRecordDetail(ByVal PrcsDat As quameTo.PrcsDat) As String
        ' The reference test keeps the 13 reads below from running on Nothing.
        If (PrcsDat Is Nothing) Then Return "<record empty>"
        ' Thirteen field lines give 15 lines. Prcs, Prgp and Prut sit on three adjacent lines.
        Return _
             "--- start of PrcsDat record ---" + vbNewLine + _
             "  PrcsDat.Abbr: '" + PrcsDat.Abbr.ToString() + "'" + vbNewLine + _
             "  PrcsDat.Crtm: '" + PrcsDat.Crtm.ToString() + "'" + vbNewLine + _
             "  PrcsDat.Dsbl: '" + PrcsDat.Dsbl.ToString() + "'" + vbNewLine + _
             "  PrcsDat.Edtm: '" + PrcsDat.Edtm.ToString() + "'" + vbNewLine + _
             "  PrcsDat.Fctr: '" + PrcsDat.Fctr.ToString() + "'" + vbNewLine + _
             "  PrcsDat.Name: '" + PrcsDat.Name.ToString() + "'" + vbNewLine + _
             "  PrcsDat.Prcs: '" + PrcsDat.Prcs.ToString() + "'" + vbNewLine + _
             "  PrcsDat.Prgp: '" + PrcsDat.Prgp.ToString() + "'" + vbNewLine + _
             "  PrcsDat.Prut: '" + PrcsDat.Prut.ToString() + "'" + vbNewLine + _
             "  PrcsDat.Rfc: '" + PrcsDat.Rfc.ToString() + "'" + vbNewLine + _
             "  PrcsDat.Text: '" + PrcsDat.Text.ToString() + "'" + vbNewLine + _
             "  PrcsDat.Trtm: '" + PrcsDat.Trtm.ToString() + "'" + vbNewLine + _
             "  PrcsDat.User: '" + PrcsDat.User.ToString() + "'" + vbNewLine + _
             "--- end of PrcsDat record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' PrcsStateDef prints State and Typ. State matches the field name that PrcsStateLog prints,
    ''' which lets a log block be matched to its definition.
    ''' </summary>
    Private Function GetRecordDetail(ByVal PrcsStateDef As quameTo.PrcsStateDef) As String
        ' A missing PrcsStateDef gives the placeholder text.
        If (PrcsStateDef Is Nothing) Then Return "<record empty>"
        ' There are 12 field lines and 14 lines in all. Typ sorts after Trtm, so it is the
        ' next-to-last field line, just before User.
        Return _
             "--- start of PrcsStateDef record ---" + vbNewLine + _
             "  PrcsStateDef.Abbr: '" + PrcsStateDef.Abbr.ToString() + "'" + vbNewLine + _
             "  PrcsStateDef.Crtm: '" + PrcsStateDef.Crtm.ToString() + "'" + vbNewLine + _
             "  PrcsStateDef.Dsbl: '" + PrcsStateDef.Dsbl.ToString() + "'" + vbNewLine + _
             "  PrcsStateDef.Edtm: '" + PrcsStateDef.Edtm.ToString() + "'" + vbNewLine + _
             "  PrcsStateDef.Fctr: '" + PrcsStateDef.Fctr.ToString() + "'" + vbNewLine + _
             "  PrcsStateDef.Name: '" + PrcsStateDef.Name.ToString() + "'" + vbNewLine + _
             "  PrcsStateDef.Rfc: '" + PrcsStateDef.Rfc.ToString() + "'" + vbNewLine + _
             "  PrcsStateDef.State: '" + PrcsStateDef.State.ToString() + "'" + vbNewLine + _
             "  PrcsStateDef.Text: '" + PrcsStateDef.Text.ToString() + "'" + vbNewLine + _
             "  PrcsStateDef.Trtm: '" + PrcsStateDef.Trtm.ToString() + "'" + vbNewLine + _
             "  PrcsStateDef.Typ: '" + PrcsStateDef.Typ.ToString() + "'" + vbNewLine + _
             "  PrcsStateDef.User: '" + PrcsStateDef.User.ToString() + "'" + vbNewLine + _
             "--- end of PrcsStateDef record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' PrcsStateLog ties Part, Prcs, State and Wkst values together under a Time value. Wkst shares
    ''' its name with the last field of the WkstInf block.
    ''' </summary>
    Private Function GetRecordDetail(ByVal PrcsStateLog As quameTo.PrcsStateLog) As String
        ' The check returns before the 13 field reads when no log record is given.
        If (PrcsStateLog Is Nothing) Then Return "<record empty>"
        ' Thirteen field lines give 15 lines. Time is printed with a culture-dependent ToString()
        ' like every other value, so its text form depends on the machine's settings.
        Return _
             "--- start of PrcsStateLog record ---" + vbNewLine + _
             "  PrcsStateLog.Crtm: '" + PrcsStateLog.Crtm.ToString() + "'" + vbNewLine + _
             "  PrcsStateLog.Dsbl: '" + PrcsStateLog.Dsbl.ToString() + "'" + vbNewLine + _
             "  PrcsStateLog.Edtm: '" + PrcsStateLog.Edtm.ToString() + "'" + vbNewLine + _
             "  PrcsStateLog.Fntm: '" + PrcsStateLog.Fntm.ToString() + "'" + vbNewLine + _
             "  PrcsStateLog.Id: '" + PrcsStateLog.Id.ToString() + "'" + vbNewLine + _
             "  PrcsStateLog.Part: '" + PrcsStateLog.Part.ToString() + "'" + vbNewLine + _
             "  PrcsStateLog.Prcs: '" + PrcsStateLog.Prcs.ToString() + "'" + vbNewLine + _
             "  PrcsStateLog.Rfc: '" + PrcsStateLog.Rfc.ToString() + "'" + vbNewLine + _
             "  PrcsStateLog.State: '" + PrcsStateLog.State.ToString() + "'" + vbNewLine + _
             "  PrcsStateLog.Time: '" + PrcsStateLog.Time.ToString() + "'" + vbNewLine + _
             "  PrcsStateLog.Trtm: '" + PrcsStateLog.Trtm.ToString() + "'" + vbNewLine + _
             "  PrcsStateLog.User: '" + PrcsStateLog.User.ToString() + "'" + vbNewLine + _
             "  PrcsStateLog.Wkst: '" + PrcsStateLog.Wkst.ToString() + "'" + vbNewLine + _
             "--- end of PrcsStateLog record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' SpcMail carries Empl and Mail along with the same Part, Prcs, Prgp, Ptgp, Test and Tsgp set
    ''' that AccLink prints.
    ''' </summary>
    Private Function GetRecordDetail(ByVal SpcMail As quameTo.SpcMail) As String
        ' A Nothing SpcMail yields the placeholder before the 14 reads.
        If (SpcMail Is Nothing) Then Return "<record empty>"
        ' Fourteen field lines give 16 lines. Apart from Empl and Mail in place of Acgp and Link,
        ' the field lines match AccLink's in order.
        Return _
             "--- start of SpcMail record ---" + vbNewLine + _
             "  SpcMail.Crtm: '" + SpcMail.Crtm.ToString() + "'" + vbNewLine + _
             "  SpcMail.Dsbl: '" + SpcMail.Dsbl.ToString() + "'" + vbNewLine + _
             "  SpcMail.Edtm: '" + SpcMail.Edtm.ToString() + "'" + vbNewLine + _
             "  SpcMail.Empl: '" + SpcMail.Empl.ToString() + "'" + vbNewLine + _
             "  SpcMail.Mail: '" + SpcMail.Mail.ToString() + "'" + vbNewLine + _
             "  SpcMail.Part: '" + SpcMail.Part.ToString() + "'" + vbNewLine + _
             "  SpcMail.Prcs: '" + SpcMail.Prcs.ToString() + "'" + vbNewLine + _
             "  SpcMail.Prgp: '" + SpcMail.Prgp.ToString() + "'" + vbNewLine + _
             "  SpcMail.Ptgp: '" + SpcMail.Ptgp.ToString() + "'" + vbNewLine + _
             "  SpcMail.Rfc: '" + SpcMail.Rfc.ToString() + "'" + vbNewLine + _
             "  SpcMail.Test: '" + SpcMail.Test.ToString() + "'" + vbNewLine + _
             "  SpcMail.Trtm: '" + SpcMail.Trtm.ToString() + "'" + vbNewLine + _
             "  SpcMail.Tsgp: '" + SpcMail.Tsgp.ToString() + "'" + vbNewLine + _
             "  SpcMail.User: '" + SpcMail.User.ToString() + "'" + vbNewLine + _
             "--- end of SpcMail record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' SpecLim prints the largest field set in this file. It shares Aflag and Eflag with DetLim and
    ''' NccLim, and Pp, Ppk, Tar, Url and Usl with LotSum and JobSum.
    ''' </summary>
    Private Function GetRecordDetail(ByVal SpecLim As quameTo.SpecLim) As String
        ' The reference test is the only guard before 39 member reads.
        If (SpecLim Is Nothing) Then Return "<record empty>"
        ' Thirty-nine field lines make a 41-line block, the longest any overload here returns.
        ' Paired names such as Lsl and Usl, or Lrl and Url, end up far apart because lines are
        ' ordered by first letter.
        Return _
             "--- start of SpecLim record ---" + vbNewLine + _
             "  SpecLim.Aflag: '" + SpecLim.Aflag.ToString() + "'" + vbNewLine + _
             "  SpecLim.Cp: '" + SpecLim.Cp.ToString() + "'" + vbNewLine + _
             "  SpecLim.Cpk: '" + SpecLim.Cpk.ToString() + "'" + vbNewLine + _
             "  SpecLim.Crtm: '" + SpecLim.Crtm.ToString() + "'" + vbNewLine + _
             "  SpecLim.Dsbl: '" + SpecLim.Dsbl.ToString() + "'" + vbNewLine + _
             "  SpecLim.Edtm: '" + SpecLim.Edtm.ToString() + "'" + vbNewLine + _
             "  SpecLim.Eflag: '" + SpecLim.Eflag.ToString() + "'" + vbNewLine + _
             "  SpecLim.Fctr: '" + SpecLim.Fctr.ToString() + "'" + vbNewLine + _
             "  SpecLim.Fit: '" + SpecLim.Fit.ToString() + "'" + vbNewLine + _
             "  SpecLim.Job: '" + SpecLim.Job.ToString() + "'" + vbNewLine + _
             "  SpecLim.Lds: '" + SpecLim.Lds.ToString() + "'" + vbNewLine + _
             "  SpecLim.Lgb: '" + SpecLim.Lgb.ToString() + "'" + vbNewLine + _
             "  SpecLim.Lot: '" + SpecLim.Lot.ToString() + "'" + vbNewLine + _
             "  SpecLim.Lrl: '" + SpecLim.Lrl.ToString() + "'" + vbNewLine + _
             "  SpecLim.Lsg: '" + SpecLim.Lsg.ToString() + "'" + vbNewLine + _
             "  SpecLim.Lsl: '" + SpecLim.Lsl.ToString() + "'" + vbNewLine + _
             "  SpecLim.Ltyp: '" + SpecLim.Ltyp.ToString() + "'" + vbNewLine + _
             "  SpecLim.Lwp: '" + SpecLim.Lwp.ToString() + "'" + vbNewLine + _
             "  SpecLim.Part: '" + SpecLim.Part.ToString() + "'" + vbNewLine + _
             "  SpecLim.Pp: '" + SpecLim.Pp.ToString() + "'" + vbNewLine + _
             "  SpecLim.Ppk: '" + SpecLim.Ppk.ToString() + "'" + vbNewLine + _
             "  SpecLim.Prcs: '" + SpecLim.Prcs.ToString() + "'" + vbNewLine + _
             "  SpecLim.Rev: '" + SpecLim.Rev.ToString() + "'" + vbNewLine + _
             "  SpecLim.Rfc: '" + SpecLim.Rfc.ToString() + "'" + vbNewLine + _
             "  SpecLim.Rrmar: '" + SpecLim.Rrmar.ToString() + "'" + vbNewLine + _
             "  SpecLim.Rrmax: '" + SpecLim.Rrmax.ToString() + "'" + vbNewLine + _
             "  SpecLim.Scal: '" + SpecLim.Scal.ToString() + "'" + vbNewLine + _
             "  SpecLim.Spec: '" + SpecLim.Spec.ToString() + "'" + vbNewLine + _
             "  SpecLim.Tar: '" + SpecLim.Tar.ToString() + "'" + vbNewLine + _
             "  SpecLim.Test: '" + SpecLim.Test.ToString() + "'" + vbNewLine + _
             "  SpecLim.Text: '" + SpecLim.Text.ToString() + "'" + vbNewLine + _
             "  SpecLim.Trtm: '" + SpecLim.Trtm.ToString() + "'" + vbNewLine + _
             "  SpecLim.Uds: '" + SpecLim.Uds.ToString() + "'" + vbNewLine + _
             "  SpecLim.Ugb: '" + SpecLim.Ugb.ToString() + "'" + vbNewLine + _
             "  SpecLim.Url: '" + SpecLim.Url.ToString() + "'" + vbNewLine + _
             "  SpecLim.User: '" + SpecLim.User.ToString() + "'" + vbNewLine + _
             "  SpecLim.Usg: '" + SpecLim.Usg.ToString() + "'" + vbNewLine + _
             "  SpecLim.Usl: '" + SpecLim.Usl.ToString() + "'" + vbNewLine + _
             "  SpecLim.Uwp: '" + SpecLim.Uwp.ToString() + "'" + vbNewLine + _
             "--- end of SpecLim record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' TestDat names four group-like fields: Dfgp, Mtyp, Tsgp and Utyp, matching the keys printed
    ''' by DefGrp, MeasTyp, TestGrp and UnitTyp. Its own Test value is named by many other blocks.
    ''' </summary>
    Private Function GetRecordDetail(ByVal TestDat As quameTo.TestDat) As String
        ' A Nothing TestDat returns the placeholder before its 16 fields are read.
        If (TestDat Is Nothing) Then Return "<record empty>"
        ' Sixteen field lines give 18 lines. Typ and Utyp are separate lines: one holds Typ and
        ' the other the value that matches the UnitTyp key.
        Return _
             "--- start of TestDat record ---" + vbNewLine + _
             "  TestDat.Abbr: '" + TestDat.Abbr.ToString() + "'" + vbNewLine + _
             "  TestDat.Crtm: '" + TestDat.Crtm.ToString() + "'" + vbNewLine + _
             "  TestDat.Dfgp: '" + TestDat.Dfgp.ToString() + "'" + vbNewLine + _
             "  TestDat.Dsbl: '" + TestDat.Dsbl.ToString() + "'" + vbNewLine + _
             "  TestDat.Edtm: '" + TestDat.Edtm.ToString() + "'" + vbNewLine + _
             "  TestDat.Fctr: '" + TestDat.Fctr.ToString() + "'" + vbNewLine + _
             "  TestDat.Mtyp: '" + TestDat.Mtyp.ToString() + "'" + vbNewLine + _
             "  TestDat.Name: '" + TestDat.Name.ToString() + "'" + vbNewLine + _
             "  TestDat.Rfc: '" + TestDat.Rfc.ToString() + "'" + vbNewLine + _
             "  TestDat.Test: '" + TestDat.Test.ToString() + "'" + vbNewLine + _
             "  TestDat.Text: '" + TestDat.Text.ToString() + "'" + vbNewLine + _
             "  TestDat.Trtm: '" + TestDat.Trtm.ToString() + "'" + vbNewLine + _
             "  TestDat.Tsgp: '" + TestDat.Tsgp.ToString() + "'" + vbNewLine + _
             "  TestDat.Typ: '" + TestDat.Typ.ToString() + "'" + vbNewLine + _
             "  TestDat.User: '" + TestDat.User.ToString() + "'" + vbNewLine + _
             "  TestDat.Utyp: '" + TestDat.Utyp.ToString() + "'" + vbNewLine + _
             "--- end of TestDat record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' WkstInf prints a Net value matching the NetInf key, and its own Wkst value is named by
    ''' PrcsStateLog.
    ''' </summary>
    Private Function GetRecordDetail(ByVal WkstInf As quameTo.WkstInf) As String
        ' A missing WkstInf gives the placeholder, and no member of it is read.
        If (WkstInf Is Nothing) Then Return "<record empty>"
        ' Twelve field lines give 14 lines. Wkst sorts last, after User, so the key is the final
        ' field line.
        Return _
             "--- start of WkstInf record ---" + vbNewLine + _
             "  WkstInf.Abbr: '" + WkstInf.Abbr.ToString() + "'" + vbNewLine + _
             "  WkstInf.Crtm: '" + WkstInf.Crtm.ToString() + "'" + vbNewLine + _
             "  WkstInf.Dsbl: '" + WkstInf.Dsbl.ToString() + "'" + vbNewLine + _
             "  WkstInf.Edtm: '" + WkstInf.Edtm.ToString() + "'" + vbNewLine + _
             "  WkstInf.Fctr: '" + WkstInf.Fctr.ToString() + "'" + vbNewLine + _
             "  WkstInf.Name: '" + WkstInf.Name.ToString() + "'" + vbNewLine + _
             "  WkstInf.Net: '" + WkstInf.Net.ToString() + "'" + vbNewLine + _
             "  WkstInf.Rfc: '" + WkstInf.Rfc.ToString() + "'" + vbNewLine + _
             "  WkstInf.Text: '" + WkstInf.Text.ToString() + "'" + vbNewLine + _
             "  WkstInf.Trtm: '" + WkstInf.Trtm.ToString() + "'" + vbNewLine + _
             "  WkstInf.User: '" + WkstInf.User.ToString() + "'" + vbNewLine + _
             "  WkstInf.Wkst: '" + WkstInf.Wkst.ToString() + "'" + vbNewLine + _
             "--- end of WkstInf record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' JobSum mirrors LotSum but carries Jbsm, Job, Part and Size instead of Lot and Ltsm. Its Job
    ''' line shares its name with the JobDat key.
    ''' </summary>
    Private Function GetRecordDetail(ByVal JobSum As quameTo.JobSum) As String
        ' A Nothing JobSum stops before the 29 field reads.
        If (JobSum Is Nothing) Then Return "<record empty>"
        ' Twenty-nine field lines give 31 lines. Size falls between Rfc and Sp in the alphabetical
        ' order, which shifts every later line by one against LotSum.
        Return _
             "--- start of JobSum record ---" + vbNewLine + _
             "  JobSum.Cnt: '" + JobSum.Cnt.ToString() + "'" + vbNewLine + _
             "  JobSum.Crtm: '" + JobSum.Crtm.ToString() + "'" + vbNewLine + _
             "  JobSum.Dsbl: '" + JobSum.Dsbl.ToString() + "'" + vbNewLine + _
             "  JobSum.Edtm: '" + JobSum.Edtm.ToString() + "'" + vbNewLine + _
             "  JobSum.Eflag: '" + JobSum.Eflag.ToString() + "'" + vbNewLine + _
             "  JobSum.Evct: '" + JobSum.Evct.ToString() + "'" + vbNewLine + _
             "  JobSum.Fntm: '" + JobSum.Fntm.ToString() + "'" + vbNewLine + _
             "  JobSum.Jbsm: '" + JobSum.Jbsm.ToString() + "'" + vbNewLine + _
             "  JobSum.Job: '" + JobSum.Job.ToString() + "'" + vbNewLine + _
             "  JobSum.Lrl: '" + JobSum.Lrl.ToString() + "'" + vbNewLine + _
             "  JobSum.Lsl: '" + JobSum.Lsl.ToString() + "'" + vbNewLine + _
             "  JobSum.Max: '" + JobSum.Max.ToString() + "'" + vbNewLine + _
             "  JobSum.Mean: '" + JobSum.Mean.ToString() + "'" + vbNewLine + _
             "  JobSum.Min: '" + JobSum.Min.ToString() + "'" + vbNewLine + _
             "  JobSum.Oor: '" + JobSum.Oor.ToString() + "'" + vbNewLine + _
             "  JobSum.Oos: '" + JobSum.Oos.ToString() + "'" + vbNewLine + _
             "  JobSum.Part: '" + JobSum.Part.ToString() + "'" + vbNewLine + _
             "  JobSum.Pp: '" + JobSum.Pp.ToString() + "'" + vbNewLine + _
             "  JobSum.Ppk: '" + JobSum.Ppk.ToString() + "'" + vbNewLine + _
             "  JobSum.Rfc: '" + JobSum.Rfc.ToString() + "'" + vbNewLine + _
             "  JobSum.Size: '" + JobSum.Size.ToString() + "'" + vbNewLine + _
             "  JobSum.Sp: '" + JobSum.Sp.ToString() + "'" + vbNewLine + _
             "  JobSum.Sttm: '" + JobSum.Sttm.ToString() + "'" + vbNewLine + _
             "  JobSum.Tar: '" + JobSum.Tar.ToString() + "'" + vbNewLine + _
             "  JobSum.Test: '" + JobSum.Test.ToString() + "'" + vbNewLine + _
             "  JobSum.Trtm: '" + JobSum.Trtm.ToString() + "'" + vbNewLine + _
             "  JobSum.Url: '" + JobSum.Url.ToString() + "'" + vbNewLine + _
             "  JobSum.User: '" + JobSum.User.ToString() + "'" + vbNewLine + _
             "  JobSum.Usl: '" + JobSum.Usl.ToString() + "'" + vbNewLine + _
             "--- end of JobSum record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' DefOpp prints Dfop and Opps along with Part and Test. It has no Name, Abbr or Text line.
    ''' </summary>
    Private Function GetRecordDetail(ByVal DefOpp As quameTo.DefOpp) As String
        ' The early return covers only the DefOpp reference itself.
        If (DefOpp Is Nothing) Then Return "<record empty>"
        ' Ten field lines give 12 lines. Dfop is the second field line, between Crtm and Dsbl.
        Return _
             "--- start of DefOpp record ---" + vbNewLine + _
             "  DefOpp.Crtm: '" + DefOpp.Crtm.ToString() + "'" + vbNewLine + _
             "  DefOpp.Dfop: '" + DefOpp.Dfop.ToString() + "'" + vbNewLine + _
             "  DefOpp.Dsbl: '" + DefOpp.Dsbl.ToString() + "'" + vbNewLine + _
             "  DefOpp.Edtm: '" + DefOpp.Edtm.ToString() + "'" + vbNewLine + _
             "  DefOpp.Opps: '" + DefOpp.Opps.ToString() + "'" + vbNewLine + _
             "  DefOpp.Part: '" + DefOpp.Part.ToString() + "'" + vbNewLine + _
             "  DefOpp.Rfc: '" + DefOpp.Rfc.ToString() + "'" + vbNewLine + _
             "  DefOpp.Test: '" + DefOpp.Test.ToString() + "'" + vbNewLine + _
             "  DefOpp.Trtm: '" + DefOpp.Trtm.ToString() + "'" + vbNewLine + _
             "  DefOpp.User: '" + DefOpp.User.ToString() + "'" + vbNewLine + _
             "--- end of DefOpp record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' PartSn is one of the five 9-field blocks. Its Part line links it by name to the PartDat
    ''' block.
    ''' </summary>
    Private Function GetRecordDetail(ByVal PartSn As quameTo.PartSn) As String
        ' A Nothing PartSn yields the placeholder without reading Sn or any other field.
        If (PartSn Is Nothing) Then Return "<record empty>"
        ' The block has 9 field lines and 11 lines in all. Sn sorts after Rfc, so it is the
        ' seventh field line, just before Trtm.
        Return _
             "--- start of PartSn record ---" + vbNewLine + _
             "  PartSn.Crtm: '" + PartSn.Crtm.ToString() + "'" + vbNewLine + _
             "  PartSn.Dsbl: '" + PartSn.Dsbl.ToString() + "'" + vbNewLine + _
             "  PartSn.Edtm: '" + PartSn.Edtm.ToString() + "'" + vbNewLine + _
             "  PartSn.Name: '" + PartSn.Name.ToString() + "'" + vbNewLine + _
             "  PartSn.Part: '" + PartSn.Part.ToString() + "'" + vbNewLine + _
             "  PartSn.Rfc: '" + PartSn.Rfc.ToString() + "'" + vbNewLine + _
             "  PartSn.Sn: '" + PartSn.Sn.ToString() + "'" + vbNewLine + _
             "  PartSn.Trtm: '" + PartSn.Trtm.ToString() + "'" + vbNewLine + _
             "  PartSn.User: '" + PartSn.User.ToString() + "'" + vbNewLine + _
             "--- end of PartSn record ---" + vbNewLine
    End Function

    ''' <summary>
    ''' CacGrp is the group named by the Cagp lines in CacDat and AccDat. Its layout matches AccGrp
    ''' with Cagp in place of Acgp.
    ''' </summary>
    Private Function GetRecordDetail(ByVal CacGrp As quameTo.CacGrp) As String
        ' The placeholder return keeps the 11 member reads from running on Nothing.
        If (CacGrp Is Nothing) Then Return "<record empty>"
        ' Eleven field lines give 13 lines. Unlike CacDat, this block includes an Rfc line, so
        ' searches for "Rfc: '" find CacGrp blocks but not CacDat ones.
        Return _
             "--- start of CacGrp record ---" + vbNewLine + _
             "  CacGrp.Abbr: '" + CacGrp.Abbr.ToString() + "'" + vbNewLine + _
             "  CacGrp.Cagp: '" + CacGrp.Cagp.ToString() + "'" + vbNewLine + _
             "  CacGrp.Crtm: '" + CacGrp.Crtm.ToString() + "'" + vbNewLine + _
             "  CacGrp.Dsbl: '" + CacGrp.Dsbl.ToString() + "'" + vbNewLine + _
             "  CacGrp.Edtm: '" + CacGrp.Edtm.ToString() + "'" + vbNewLine + _
             "  CacGrp.Fctr: '" + CacGrp.Fctr.ToString() + "'" + vbNewLine + _
             "  CacGrp.Name: '" + CacGrp.Name.ToString() + "'" + vbNewLine + _
             "  CacGrp.Rfc: '" + CacGrp.Rfc.ToString() + "'" + vbNewLine + _
             "  CacGrp.Text: '" + CacGrp.Text.ToString() + "'" + vbNewLine + _
             "  CacGrp.Trtm: '" + CacGrp.Trtm.ToString() + "'" + vbNewLine + _
             "  CacGrp.User: '" + CacGrp.User.ToString() + "'" + vbNewLine + _
             "--- end of CacGrp record ---" + vbNewLine
    End Function

#End Region

End Class
