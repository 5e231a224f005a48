'The DatabaseSupport module contains overloaded functions to retrieve ALVILIX database objects
'given a database connection and the primary key of the object to be retrieved. The function
'does not fail if it doesn't exist but rather returns a non null object.
Friend Module DatabaseSupport

    ''' <summary>
    ''' Converts an untyped argument into a connected database handle, or throws. The type test runs
    ''' first, so the implicit conversion below only ever receives a Database. The connection test
    ''' runs only after that, so a wrong type raises NoDatabaseObjectException even when nothing is
    ''' connected. Callers therefore receive either a connected handle or one of the two
    ''' PF4DialogExceptions.
    ''' </summary>
    Public Function ResolveDatabase(ByVal Database As Object) As Interop.quameTo.Database
        ' A Nothing argument also fails this TypeOf test, so it raises NoDatabaseObjectException
        ' rather than a null reference error.
        If Not TypeOf Database Is Interop.quameTo.Database Then Throw New PF4DialogExceptions.NoDatabaseObjectException
        Dim db As Interop.quameTo.Database = Database
        ' The handle is checked for a live connection only here; the Resolve functions below take
        ' a Database directly and never check it again.
        If Not db.IsConnected Then Throw New PF4DialogExceptions.NoDatabaseConnectionException
        Return db
    End Function

    ''' <summary>
    ''' The company level ends the recursion of the location-text overloads. Its name is returned as
    ''' it is, with no zero-key check and no database query.
    ''' </summary>
    Public Function ResolveLocationText(ByVal Database As Interop.quameTo.Database, ByVal CoInf As Interop.quameTo.CoInf) As String
        Return CoInf.Name
    End Function

    ''' <summary>
    ''' Each overload from here down builds a slash-separated path. It resolves the parent record
    ''' through its foreign key and recurses upward until it reaches the company. This division
    ''' level returns empty when its company key is 0. Otherwise a division "D" under company "C"
    ''' gives "C/D".
    ''' </summary>
    Public Function ResolveLocationText(ByVal Database As Interop.quameTo.Database, ByVal DivInf As Interop.quameTo.DivInf) As String
        If DivInf.Co = 0 Then Return ""
        ' This is the only query at the division level; the company's name then comes back without
        ' any further lookup.
        Dim CoInf As Interop.quameTo.CoInf = ResolveCoInf(Database, DivInf.Co)
        Return ResolveLocationText(Database, CoInf) & "/" & DivInf.Name
    End Function

    ''' <summary>
    ''' A site returns empty when its own key is 0. Otherwise it resolves its division through Div
    ''' and puts that path in front of its own name. If the division's company key is 0, the prefix
    ''' is empty, so the result begins with a slash, for example "/S".
    ''' </summary>
    Public Function ResolveLocationText(ByVal Database As Interop.quameTo.Database, ByVal SiteInf As Interop.quameTo.SiteInf) As String
        If SiteInf.Site = 0 Then Return ""
        ' ResolveDivInf returns its object whether or not a row matched, so the recursion carries
        ' on with whatever fields that object holds.
        Dim DivInf As Interop.quameTo.DivInf = ResolveDivInf(Database, SiteInf.Div)
        Return ResolveLocationText(Database, DivInf) & "/" & SiteInf.Name
    End Function

    ''' <summary>
    ''' The department level follows the same pattern one step further down. Department "Dp" in site
    ''' "S" of division "D" of company "C" yields "C/D/S/Dp".
    ''' </summary>
    Public Function ResolveLocationText(ByVal Database As Interop.quameTo.Database, ByVal DeptInf As Interop.quameTo.DeptInf) As String
        If DeptInf.Dept = 0 Then Return ""
        ' Each level adds exactly one query, so the text for a department costs three lookups:
        ' site, division and company.
        Dim SiteInf As Interop.quameTo.SiteInf = ResolveSiteInf(Database, DeptInf.Site)
        Return ResolveLocationText(Database, SiteInf) & "/" & DeptInf.Name
    End Function

    ''' <summary>
    ''' An area key of 0 stops the recursion before any query is made.
    ''' </summary>
    Public Function ResolveLocationText(ByVal Database As Interop.quameTo.Database, ByVal AreaInf As Interop.quameTo.AreaInf) As String
        If AreaInf.Area = 0 Then Return ""
        Dim DeptInf As Interop.quameTo.DeptInf = ResolveDeptInf(Database, AreaInf.Dept)
        Return ResolveLocationText(Database, DeptInf) & "/" & AreaInf.Name
    End Function

    ''' <summary>
    ''' This is the deepest entry point of the chain. A process unit key of 0 yields empty without
    ''' touching the database. Otherwise the full text has six segments, for example "C/D/S/Dp/A/P",
    ''' at the cost of five queries: area, department, site, division and company.
    ''' </summary>
    Public Function ResolveLocationText(ByVal Database As Interop.quameTo.Database, ByVal PrcsUnt As Interop.quameTo.PrcsUnt) As String
        If PrcsUnt.Prut = 0 Then Return ""
        Dim AreaInf As Interop.quameTo.AreaInf = ResolveAreaInf(Database, PrcsUnt.Area)
        Return ResolveLocationText(Database, AreaInf) & "/" & PrcsUnt.Name
    End Function


    ''' <summary>
    ''' Every single-key Resolve function follows one pattern. It creates a fresh object, sets the
    ''' key field and its WhereEqual flag so that Find filters on that key, and calls Find against
    ''' the given database. The Find result is ignored and the object is returned either way, so
    ''' callers must inspect the object to tell a hit from a miss.
    ''' </summary>
    Public Function ResolvePartGrp(ByVal Database As Interop.quameTo.Database, ByVal ID As Integer) As Interop.quameTo.PartGrp
        Dim PartGrp As Interop.quameTo.PartGrp = New Interop.quameTo.PartGrp
        PartGrp.Ptgp = ID
        PartGrp.PtgpFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        ' Every Find call in this module passes 0 as its second argument.
        PartGrp.Find(Database, 0)
        Return PartGrp
    End Function

    ''' <summary>
    ''' This is a part lookup on the Part key, following the same unchecked Find pattern.
    ''' </summary>
    Public Function ResolvePartDat(ByVal Database As Interop.quameTo.Database, ByVal ID As Integer) As Interop.quameTo.PartDat
        Dim PartDat As Interop.quameTo.PartDat = New Interop.quameTo.PartDat
        PartDat.Part = ID
        PartDat.PartFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        PartDat.Find(Database, 0)
        Return PartDat
    End Function

    ''' <summary>
    ''' This is a process group lookup on Prgp.
    ''' </summary>
    Public Function ResolvePrcsGrp(ByVal Database As Interop.quameTo.Database, ByVal ID As Integer) As Interop.quameTo.PrcsGrp
        Dim PrcsGrp As Interop.quameTo.PrcsGrp = New Interop.quameTo.PrcsGrp
        PrcsGrp.Prgp = ID
        PrcsGrp.PrgpFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        PrcsGrp.Find(Database, 0)
        Return PrcsGrp
    End Function

    Public Function ResolvePrcsDat(ByVal Database As Interop.quameTo.Database, ByVal ID As Integer) As Interop.quameTo.PrcsDat
        Dim PrcsDat As Interop.quameTo.PrcsDat = New Interop.quameTo.PrcsDat
        PrcsDat.Prcs = ID
        PrcsDat.PrcsFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        PrcsDat.Find(Database, 0)
        Return PrcsDat
    End Function

    ''' <summary>
    ''' This is a job group lookup on Jbgp.
    ''' </summary>
    Public Function ResolveJobGrp(ByVal Database As Interop.quameTo.Database, ByVal ID As Integer) As Interop.quameTo.JobGrp
        Dim JobGrp As Interop.quameTo.JobGrp = New Interop.quameTo.JobGrp
        JobGrp.Jbgp = ID
        JobGrp.JbgpFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        JobGrp.Find(Database, 0)
        Return JobGrp
    End Function

    Public Function ResolveJobDat(ByVal Database As Interop.quameTo.Database, ByVal ID As Integer) As Interop.quameTo.JobDat
        Dim JobDat As Interop.quameTo.JobDat = New Interop.quameTo.JobDat
        JobDat.Job = ID
        JobDat.JobFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        JobDat.Find(Database, 0)
        Return JobDat
    End Function

    ''' <summary>
    ''' A lot ID with no matching row still returns a new PartLot rather than Nothing.
    ''' </summary>
    Public Function ResolvePartLot(ByVal Database As Interop.quameTo.Database, ByVal ID As Integer) As Interop.quameTo.PartLot
        Dim PartLot As Interop.quameTo.PartLot = New Interop.quameTo.PartLot
        PartLot.Lot = ID
        PartLot.LotFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        PartLot.Find(Database, 0)
        Return PartLot
    End Function

    ''' <summary>
    ''' This is a shift group lookup on Shgp.
    ''' </summary>
    Public Function ResolveShftGrp(ByVal Database As Interop.quameTo.Database, ByVal ID As Integer) As Interop.quameTo.ShftGrp
        Dim ShftGrp As Interop.quameTo.ShftGrp = New Interop.quameTo.ShftGrp
        ShftGrp.Shgp = ID
        ShftGrp.ShgpFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        ShftGrp.Find(Database, 0)
        Return ShftGrp
    End Function

    Public Function ResolveShftDat(ByVal Database As Interop.quameTo.Database, ByVal ID As Integer) As Interop.quameTo.ShftDat
        Dim ShftDat As Interop.quameTo.ShftDat = New Interop.quameTo.ShftDat
        ShftDat.Shft = ID
        ShftDat.ShftFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        ShftDat.Find(Database, 0)
        Return ShftDat
    End Function

    ''' <summary>
    ''' This is a description group lookup on Dsgp.
    ''' </summary>
    Public Function ResolveDescGrp(ByVal Database As Interop.quameTo.Database, ByVal ID As Integer) As Interop.quameTo.DescGrp
        Dim DescGrp As Interop.quameTo.DescGrp = New Interop.quameTo.DescGrp
        DescGrp.Dsgp = ID
        DescGrp.DsgpFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        DescGrp.Find(Database, 0)
        Return DescGrp
    End Function

    Public Function ResolveDescDat(ByVal Database As Interop.quameTo.Database, ByVal ID As Integer) As Interop.quameTo.DescDat
        Dim DescDat As Interop.quameTo.DescDat = New Interop.quameTo.DescDat
        DescDat.Desc = ID
        DescDat.DescFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        DescDat.Find(Database, 0)
        Return DescDat
    End Function

    ''' <summary>
    ''' This looks up a company by its numeric key. It is the lookup the division-level location
    ''' text uses to finish its path.
    ''' </summary>
    Public Function ResolveCoInf(ByVal Database As Interop.quameTo.Database, ByVal ID As Integer) As Interop.quameTo.CoInf
        Dim CoInf As Interop.quameTo.CoInf = New Interop.quameTo.CoInf
        CoInf.Co = ID
        CoInf.CoFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        CoInf.Find(Database, 0)
        Return CoInf
    End Function

    ''' <summary>
    ''' This matches on Name alone, with no parent key, unlike the division and lower name lookups.
    ''' </summary>
    Public Function ResolveCoInf(ByVal Database As Interop.quameTo.Database, ByVal Name As String) As Interop.quameTo.CoInf
        Dim CoInf As Interop.quameTo.CoInf = New Interop.quameTo.CoInf
        CoInf.Name = Name
        CoInf.NameFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        CoInf.Find(Database, 0)
        Return CoInf
    End Function

    Public Function ResolveDivInf(ByVal Database As Interop.quameTo.Database, ByVal ID As Integer) As Interop.quameTo.DivInf
        Dim DivInf As Interop.quameTo.DivInf = New Interop.quameTo.DivInf
        DivInf.Div = ID
        DivInf.DivFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        DivInf.Find(Database, 0)
        Return DivInf
    End Function

    ''' <summary>
    ''' Name lookups below the company level add the parent key as a second WhereEqual condition.
    ''' The same name under two different companies therefore resolves separately. A Co of 0 matches
    ''' only rows whose company key is 0.
    ''' </summary>
    Public Function ResolveDivInf(ByVal Database As Interop.quameTo.Database, ByVal Name As String, ByVal Co As Integer) As Interop.quameTo.DivInf
        Dim DivInf As Interop.quameTo.DivInf = New Interop.quameTo.DivInf
        DivInf.Name = Name
        DivInf.NameFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        DivInf.Co = Co
        DivInf.CoFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        DivInf.Find(Database, 0)
        Return DivInf
    End Function

    Public Function ResolveSiteInf(ByVal Database As Interop.quameTo.Database, ByVal ID As Integer) As Interop.quameTo.SiteInf
        Dim SiteInf As Interop.quameTo.SiteInf = New Interop.quameTo.SiteInf
        SiteInf.Site = ID
        SiteInf.SiteFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        SiteInf.Find(Database, 0)
        Return SiteInf
    End Function

    ''' <summary>
    ''' This matches a site by name within one division; both conditions must hold.
    ''' </summary>
    Public Function ResolveSiteInf(ByVal Database As Interop.quameTo.Database, ByVal Name As String, ByVal Div As Integer) As Interop.quameTo.SiteInf
        Dim SiteInf As Interop.quameTo.SiteInf = New Interop.quameTo.SiteInf
        SiteInf.Name = Name
        SiteInf.NameFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        SiteInf.Div = Div
        SiteInf.DivFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        SiteInf.Find(Database, 0)
        Return SiteInf
    End Function

    Public Function ResolveDeptInf(ByVal Database As Interop.quameTo.Database, ByVal ID As Integer) As Interop.quameTo.DeptInf
        Dim DeptInf As Interop.quameTo.DeptInf = New Interop.quameTo.DeptInf
        DeptInf.Dept = ID
        DeptInf.DeptFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        DeptInf.Find(Database, 0)
        Return DeptInf
    End Function

    ''' <summary>
    ''' This matches a department by name within one site.
    ''' </summary>
    Public Function ResolveDeptInf(ByVal Database As Interop.quameTo.Database, ByVal Name As String, ByVal Site As Integer) As Interop.quameTo.DeptInf
        Dim DeptInf As Interop.quameTo.DeptInf = New Interop.quameTo.DeptInf
        DeptInf.Name = Name
        DeptInf.NameFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        DeptInf.Site = Site
        DeptInf.SiteFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        DeptInf.Find(Database, 0)
        Return DeptInf
    End Function

    Public Function ResolveAreaInf(ByVal Database As Interop.quameTo.Database, ByVal ID As Integer) As Interop.quameTo.AreaInf
        Dim AreaInf As Interop.quameTo.AreaInf = New Interop.quameTo.AreaInf
        AreaInf.Area = ID
        AreaInf.AreaFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        AreaInf.Find(Database, 0)
        Return AreaInf
    End Function

    ''' <summary>
    ''' This matches an area by name within one department.
    ''' </summary>
    Public Function ResolveAreaInf(ByVal Database As Interop.quameTo.Database, ByVal Name As String, ByVal Dept As Integer) As Interop.quameTo.AreaInf
        Dim AreaInf As Interop.quameTo.AreaInf = New Interop.quameTo.AreaInf
        AreaInf.Name = Name
        AreaInf.NameFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        AreaInf.Dept = Dept
        AreaInf.DeptFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        AreaInf.Find(Database, 0)
        Return AreaInf
    End Function

    Public Function ResolvePrcsUnt(ByVal Database As Interop.quameTo.Database, ByVal ID As Integer) As Interop.quameTo.PrcsUnt
        Dim PrcsUnt As Interop.quameTo.PrcsUnt = New Interop.quameTo.PrcsUnt
        PrcsUnt.Prut = ID
        PrcsUnt.PrutFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        PrcsUnt.Find(Database, 0)
        Return PrcsUnt
    End Function

    ''' <summary>
    ''' This matches a process unit by name within one area.
    ''' </summary>
    Public Function ResolvePrcsUnt(ByVal Database As Interop.quameTo.Database, ByVal Name As String, ByVal Area As Integer) As Interop.quameTo.PrcsUnt
        Dim PrcsUnt As Interop.quameTo.PrcsUnt = New Interop.quameTo.PrcsUnt
        PrcsUnt.Name = Name
        PrcsUnt.NameFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        PrcsUnt.Area = Area
        PrcsUnt.AreaFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        PrcsUnt.Find(Database, 0)
        Return PrcsUnt
    End Function


    ''' <summary>
    ''' These are child lookups by parent key. The parent key is the only filter, so the result can
    ''' hold several records, one for each child row found. Buffer is set before Find so that it
    ''' applies to this query. Divisions use 10000, while sites, departments and areas use 1000.
    ''' </summary>
    Public Function ResolveDivInfByCo(ByVal Database As Interop.quameTo.Database, ByVal Co As Integer) As Interop.quameTo.DivInf
        Dim DivInf As Interop.quameTo.DivInf = New Interop.quameTo.DivInf
        DivInf.Buffer = 10000
        DivInf.Co = Co
        DivInf.CoFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        DivInf.Find(Database, 0)
        Return DivInf
    End Function

    ''' <summary>
    ''' This fetches the sites of a single division, with Buffer set to 1000.
    ''' </summary>
    Public Function ResolveSiteInfByDiv(ByVal Database As Interop.quameTo.Database, ByVal Div As Integer) As Interop.quameTo.SiteInf
        Dim SiteInf As Interop.quameTo.SiteInf = New Interop.quameTo.SiteInf
        SiteInf.Buffer = 1000
        SiteInf.Div = Div
        SiteInf.DivFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        SiteInf.Find(Database, 0)
        Return SiteInf
    End Function


    ''' <summary>
    ''' Expands a division object that may hold several records into the sites of all its divisions.
    ''' With no division records it returns an empty SiteInf. With one record it passes that
    ''' record's Div to the single-key overload. Otherwise it reads site rows without a filter and
    ''' keeps those whose Div appears anywhere in the division list.
    ''' </summary>
    Public Function ResolveSiteInfByDiv(ByVal Database As Interop.quameTo.Database, ByVal DivInf As Interop.quameTo.DivInf) As Interop.quameTo.SiteInf
        Select Case DivInf.CountRec
            Case 0
                Return New Interop.quameTo.SiteInf
            Case 1
                ' With a single record the current record is that record, so its Div is the right
                ' key wherever the cursor was left.
                Return ResolveSiteInfByDiv(Database, DivInf.Div)
            Case Else
                Dim SiteInfList As Interop.quameTo.SiteInf = New Interop.quameTo.SiteInf
                Dim SiteInf As Interop.quameTo.SiteInf = New Interop.quameTo.SiteInf
                ' No key or flag is set on this object before Find, so site rows are read without
                ' a WHERE condition and all matching happens in memory below.
                SiteInf.Buffer = 10000
                ' If Find reports failure, both loops are skipped and the empty SiteInfList is
                ' returned.
                If SiteInf.Find(Database, 0) Then
                    Do
                        ' The division cursor is rewound for every site row, so the work is the
                        ' number of sites times the number of divisions. The caller's DivInf is
                        ' left on whatever record the last scan stopped at.
                        DivInf.FirstRec()
                        Do
                            If SiteInf.Div = DivInf.Div Then
                                SiteInfList.AddRec(SiteInf)
                                ' Exit Do leaves only the inner loop, so a site is appended at
                                ' most once even if the division list repeats a key. For example,
                                ' divisions 3 and 7 with sites whose Div values are 3, 5 and 7
                                ' give a list of the first and third sites.
                                Exit Do
                            End If
                        Loop While DivInf.NextRec()
                    Loop While SiteInf.NextRec()
                End If
                Return SiteInfList
        End Select
    End Function


    ''' <summary>
    ''' This fetches the departments of a single site, filtered by Site with Buffer set to 1000.
    ''' </summary>
    Public Function ResolveDeptInfBySite(ByVal Database As Interop.quameTo.Database, ByVal Site As Integer) As Interop.quameTo.DeptInf
        Dim DeptInf As Interop.quameTo.DeptInf = New Interop.quameTo.DeptInf
        DeptInf.Buffer = 1000
        DeptInf.Site = Site
        DeptInf.SiteFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        DeptInf.Find(Database, 0)
        Return DeptInf
    End Function


    ''' <summary>
    ''' This uses the same three-way split as the site expansion, one level lower: zero sites give
    ''' an empty DeptInf, one site uses the filtered query, and several sites scan every department
    ''' row against the site list.
    ''' </summary>
    Public Function ResolveDeptInfBySite(ByVal Database As Interop.quameTo.Database, ByVal SiteInf As Interop.quameTo.SiteInf) As Interop.quameTo.DeptInf
        Select Case SiteInf.CountRec
            Case 0
                Return New Interop.quameTo.DeptInf
            Case 1
                Return ResolveDeptInfBySite(Database, SiteInf.Site)
            Case Else
                Dim DeptInfList As Interop.quameTo.DeptInf = New Interop.quameTo.DeptInf
                Dim DeptInf As Interop.quameTo.DeptInf = New Interop.quameTo.DeptInf
                DeptInf.Buffer = 10000
                ' This unfiltered Find reads department rows for the in-memory match. A failed
                ' Find leaves DeptInfList empty.
                If DeptInf.Find(Database, 0) Then
                    Do
                        SiteInf.FirstRec()
                        Do
                            ' A department is kept when its Site equals the Site of any record in
                            ' SiteInf; the inner scan stops at the first match.
                            If DeptInf.Site = SiteInf.Site Then
                                DeptInfList.AddRec(DeptInf)
                                Exit Do
                            End If
                        Loop While SiteInf.NextRec()
                    Loop While DeptInf.NextRec()
                End If
                Return DeptInfList
        End Select
    End Function


    ''' <summary>
    ''' This fetches the areas of a single department.
    ''' </summary>
    Public Function ResolveAreaInfByDept(ByVal Database As Interop.quameTo.Database, ByVal Dept As Integer) As Interop.quameTo.AreaInf
        Dim AreaInf As Interop.quameTo.AreaInf = New Interop.quameTo.AreaInf
        AreaInf.Buffer = 1000
        AreaInf.Dept = Dept
        AreaInf.DeptFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        AreaInf.Find(Database, 0)
        Return AreaInf
    End Function


    ''' <summary>
    ''' This expands a department list into its areas. DeptInf must be rewound inside the outer
    ''' loop, because the inner scan moves its cursor, either to the end or to the first match.
    ''' </summary>
    Public Function ResolveAreaInfByDept(ByVal Database As Interop.quameTo.Database, ByVal DeptInf As Interop.quameTo.DeptInf) As Interop.quameTo.AreaInf
        Select Case DeptInf.CountRec
            Case 0
                Return New Interop.quameTo.AreaInf
            Case 1
                Return ResolveAreaInfByDept(Database, DeptInf.Dept)
            Case Else
                Dim AreaInfList As Interop.quameTo.AreaInf = New Interop.quameTo.AreaInf
                Dim AreaInf As Interop.quameTo.AreaInf = New Interop.quameTo.AreaInf
                AreaInf.Buffer = 10000
                If AreaInf.Find(Database, 0) Then
                    Do
                        DeptInf.FirstRec()
                        Do
                            ' Each area row is compared against the departments in order and
                            ' appended once, on its first match.
                            If AreaInf.Dept = DeptInf.Dept Then
                                AreaInfList.AddRec(AreaInf)
                                Exit Do
                            End If
                        Loop While DeptInf.NextRec()
                    Loop While AreaInf.NextRec()
                End If
                Return AreaInfList
        End Select
    End Function


    ''' <summary>
    ''' This fetches the process units of a single area, filtered by Area with Buffer set to 1000.
    ''' </summary>
    Public Function ResolvePrcsUntByArea(ByVal Database As Interop.quameTo.Database, ByVal Area As Integer) As Interop.quameTo.PrcsUnt
        Dim PrcsUnt As Interop.quameTo.PrcsUnt = New Interop.quameTo.PrcsUnt
        PrcsUnt.Buffer = 1000
        PrcsUnt.Area = Area
        PrcsUnt.AreaFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        PrcsUnt.Find(Database, 0)
        Return PrcsUnt
    End Function


    ''' <summary>
    ''' This is the last step of the expansion chain: it returns the process units for zero, one or
    ''' many areas. Calling the DivInf, SiteInf, DeptInf and AreaInf expansions in turn walks from a
    ''' set of divisions down to their process units.
    ''' </summary>
    Public Function ResolvePrcsUntByArea(ByVal Database As Interop.quameTo.Database, ByVal AreaInf As Interop.quameTo.AreaInf) As Interop.quameTo.PrcsUnt
        Select Case AreaInf.CountRec
            Case 0
                Return New Interop.quameTo.PrcsUnt
            Case 1
                Return ResolvePrcsUntByArea(Database, AreaInf.Area)
            Case Else
                Dim PrcsUntList As Interop.quameTo.PrcsUnt = New Interop.quameTo.PrcsUnt
                Dim PrcsUnt As Interop.quameTo.PrcsUnt = New Interop.quameTo.PrcsUnt
                PrcsUnt.Buffer = 10000
                ' The full process unit set is read once here. Each unit's Area is then checked
                ' against every area record in the loops below.
                If PrcsUnt.Find(Database, 0) Then
                    Do
                        AreaInf.FirstRec()
                        Do
                            If PrcsUnt.Area = AreaInf.Area Then
                                PrcsUntList.AddRec(PrcsUnt)
                                ' This leaves the area scan once a unit has been added, so
                                ' duplicate area keys cannot add the unit twice.
                                Exit Do
                            End If
                        Loop While AreaInf.NextRec()
                    Loop While PrcsUnt.NextRec()
                End If
                Return PrcsUntList
        End Select
    End Function

    ''' <summary>
    ''' Each CloneTableObject overload copies the source's records into a new object of the same
    ''' type. It rewinds the source, appends the current record, and advances until NextRec returns
    ''' false. The source keeps its records, but its cursor is moved, so callers that depend on its
    ''' position must set it again.
    ''' </summary>
    Public Function CloneTableObject(ByVal PartGrp As Interop.quameTo.PartGrp) As Interop.quameTo.PartGrp
        Dim PartGrpList As Interop.quameTo.PartGrp = New Interop.quameTo.PartGrp
        PartGrp.FirstRec()
        Do
            ' NextRec is tested after the body, so the record at FirstRec is appended before any
            ' advance.
            PartGrpList.AddRec(PartGrp)
        Loop While PartGrp.NextRec()
        Return PartGrpList
    End Function

    Public Function CloneTableObject(ByVal PartDat As Interop.quameTo.PartDat) As Interop.quameTo.PartDat
        Dim PartDatList As Interop.quameTo.PartDat = New Interop.quameTo.PartDat
        PartDat.FirstRec()
        Do
            PartDatList.AddRec(PartDat)
        Loop While PartDat.NextRec()
        Return PartDatList
    End Function

    Public Function CloneTableObject(ByVal PrcsGrp As Interop.quameTo.PrcsGrp) As Interop.quameTo.PrcsGrp
        Dim PrcsGrpList As Interop.quameTo.PrcsGrp = New Interop.quameTo.PrcsGrp
        PrcsGrp.FirstRec()
        Do
            PrcsGrpList.AddRec(PrcsGrp)
        Loop While PrcsGrp.NextRec()
        Return PrcsGrpList
    End Function

    ''' <summary>
    ''' This uses the same rewind-append-advance walk for process data.
    ''' </summary>
    Public Function CloneTableObject(ByVal PrcsDat As Interop.quameTo.PrcsDat) As Interop.quameTo.PrcsDat
        Dim PrcsDatList As Interop.quameTo.PrcsDat = New Interop.quameTo.PrcsDat
        PrcsDat.FirstRec()
        Do
            PrcsDatList.AddRec(PrcsDat)
        Loop While PrcsDat.NextRec()
        Return PrcsDatList
    End Function

    Public Function CloneTableObject(ByVal JobGrp As Interop.quameTo.JobGrp) As Interop.quameTo.JobGrp
        Dim JobGrpList As Interop.quameTo.JobGrp = New Interop.quameTo.JobGrp
        JobGrp.FirstRec()
        Do
            JobGrpList.AddRec(JobGrp)
        Loop While JobGrp.NextRec()
        Return JobGrpList
    End Function

    Public Function CloneTableObject(ByVal JobDat As Interop.quameTo.JobDat) As Interop.quameTo.JobDat
        Dim JobDatList As Interop.quameTo.JobDat = New Interop.quameTo.JobDat
        JobDat.FirstRec()
        Do
            JobDatList.AddRec(JobDat)
        Loop While JobDat.NextRec()
        Return JobDatList
    End Function

    ''' <summary>
    ''' This copies part lots record by record; afterwards the source cursor is no longer where the
    ''' caller left it.
    ''' </summary>
    Public Function CloneTableObject(ByVal PartLot As Interop.quameTo.PartLot) As Interop.quameTo.PartLot
        Dim PartLotList As Interop.quameTo.PartLot = New Interop.quameTo.PartLot
        PartLot.FirstRec()
        Do
            PartLotList.AddRec(PartLot)
        Loop While PartLot.NextRec()
        Return PartLotList
    End Function

    Public Function CloneTableObject(ByVal ShftGrp As Interop.quameTo.ShftGrp) As Interop.quameTo.ShftGrp
        Dim ShftGrpList As Interop.quameTo.ShftGrp = New Interop.quameTo.ShftGrp
        ShftGrp.FirstRec()
        Do
            ShftGrpList.AddRec(ShftGrp)
        Loop While ShftGrp.NextRec()
        Return ShftGrpList
    End Function

    Public Function CloneTableObject(ByVal ShftDat As Interop.quameTo.ShftDat) As Interop.quameTo.ShftDat
        Dim ShftDatList As Interop.quameTo.ShftDat = New Interop.quameTo.ShftDat
        ShftDat.FirstRec()
        Do
            ShftDatList.AddRec(ShftDat)
        Loop While ShftDat.NextRec()
        Return ShftDatList
    End Function

    Public Function CloneTableObject(ByVal DescGrp As Interop.quameTo.DescGrp) As Interop.quameTo.DescGrp
        Dim DescGrpList As Interop.quameTo.DescGrp = New Interop.quameTo.DescGrp
        DescGrp.FirstRec()
        Do
            DescGrpList.AddRec(DescGrp)
        Loop While DescGrp.NextRec()
        Return DescGrpList
    End Function

    Public Function CloneTableObject(ByVal DescDat As Interop.quameTo.DescDat) As Interop.quameTo.DescDat
        Dim DescDatList As Interop.quameTo.DescDat = New Interop.quameTo.DescDat
        DescDat.FirstRec()
        Do
            DescDatList.AddRec(DescDat)
        Loop While DescDat.NextRec()
        Return DescDatList
    End Function

    ''' <summary>
    ''' This copies companies. The result is a separate object, so later AddRec calls on it do not
    ''' go through the source.
    ''' </summary>
    Public Function CloneTableObject(ByVal CoInf As Interop.quameTo.CoInf) As Interop.quameTo.CoInf
        Dim CoInfList As Interop.quameTo.CoInf = New Interop.quameTo.CoInf
        CoInf.FirstRec()
        Do
            CoInfList.AddRec(CoInf)
        Loop While CoInf.NextRec()
        Return CoInfList
    End Function

    Public Function CloneTableObject(ByVal DivInf As Interop.quameTo.DivInf) As Interop.quameTo.DivInf
        Dim DivInfList As Interop.quameTo.DivInf = New Interop.quameTo.DivInf
        DivInf.FirstRec()
        Do
            DivInfList.AddRec(DivInf)
        Loop While DivInf.NextRec()
        Return DivInfList
    End Function

    ''' <summary>
    ''' This copies sites. It is handy before passing a list to ResolveDeptInfBySite, which also
    ''' moves the cursor of the list it receives.
    ''' </summary>
    Public Function CloneTableObject(ByVal SiteInf As Interop.quameTo.SiteInf) As Interop.quameTo.SiteInf
        Dim SiteInfList As Interop.quameTo.SiteInf = New Interop.quameTo.SiteInf
        SiteInf.FirstRec()
        Do
            SiteInfList.AddRec(SiteInf)
        Loop While SiteInf.NextRec()
        Return SiteInfList
    End Function

    Public Function CloneTableObject(ByVal DeptInf As Interop.quameTo.DeptInf) As Interop.quameTo.DeptInf
        Dim DeptInfList As Interop.quameTo.DeptInf = New Interop.quameTo.DeptInf
        DeptInf.FirstRec()
        Do
            DeptInfList.AddRec(DeptInf)
        Loop While DeptInf.NextRec()
        Return DeptInfList
    End Function

    Public Function CloneTableObject(ByVal AreaInf As Interop.quameTo.AreaInf) As Interop.quameTo.AreaInf
        Dim AreaInfList As Interop.quameTo.AreaInf = New Interop.quameTo.AreaInf
        AreaInf.FirstRec()
        Do
            AreaInfList.AddRec(AreaInf)
        Loop While AreaInf.NextRec()
        Return AreaInfList
    End Function

    ''' <summary>
    ''' This copies process units using the same walk that ends when NextRec returns false.
    ''' </summary>
    Public Function CloneTableObject(ByVal PrcsUnt As Interop.quameTo.PrcsUnt) As Interop.quameTo.PrcsUnt
        Dim PrcsUntList As Interop.quameTo.PrcsUnt = New Interop.quameTo.PrcsUnt
        PrcsUnt.FirstRec()
        Do
            PrcsUntList.AddRec(PrcsUnt)
        Loop While PrcsUnt.NextRec()
        Return PrcsUntList
    End Function


End Module
