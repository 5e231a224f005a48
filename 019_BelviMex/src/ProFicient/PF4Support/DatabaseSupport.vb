' Looks up and creates records of the interop record types (PartGrp, PrcsDat, EmplInf and the
' rest) against a Database, with an optional in-memory cache in front of the lookups. Each Find
' routine builds a fresh record object, puts the search value in one or two fields flagged
' WhereEqual and calls Find. It swallows any exception and returns the object, so the caller tells
' a hit from a miss by testing a key or Name field and must release the object itself. Each
' Find...Buffer routine first checks the record under the cursor of a caller-owned buffer object,
' then walks that buffer from FirstRec. Only on a miss does it query the database, append a hit
' with AddRec and release the temporary with Marshal.ReleaseComObject. The Add and Add...Buffer
' routines follow the same pattern for inserts. The cache only helps if callers keep the same
' buffer object across calls.
Imports BelviMex.Interop.quameTo

Namespace ProFicient.PF4Support

    ''' <summary>
    ''' Holds no fields of its own. All cached state lives in the buffer objects that callers
    ''' create, pass in and keep between calls.
    ''' </summary>
    Friend Module DatabaseSupport


        ''' <summary>
        ''' Returns True when a PartGrp named Name is already in Buffer or could be fetched into it.
        ''' String.Compare is case-sensitive, so "bolt" does not match a cached "Bolt"; that case
        ''' falls through to a database query.
        ''' </summary>
        Public Function FindPartGrpBuffer(ByVal Database As Database, ByVal Name As String, ByVal Buffer As PartGrp) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                ' Looks at the record the cursor already rests on before rewinding. A repeated
                ' lookup of the same name then returns at once, and the cursor does not move.
                If String.Compare(Buffer.Name, Name) = 0 Then
                    Return True
                End If
            End If

            ' FirstRec returning False (an empty buffer) skips the walk. Otherwise the body runs
            ' for the first record before NextRec is consulted. Example: buffer holds A, B, C with
            ' the cursor on C; searching B compares C, then A, then B, and returns True with the
            ' cursor left on B.
            If Buffer.FirstRec() Then

                Do

                    If String.Compare(Buffer.Name, Name) = 0 Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim AddFromDatabase As Boolean
            ' A cache miss costs one database query by name. The object returned is a temporary
            ' owned by this method from here on.
            Dim DataFromDatabase As PartGrp = FindPartGrp(Database, Name)

            ' This Try turns an exception from the key test or from AddRec into a False result.
            ' The Finally still releases the temporary.
            Try

                ' A database hit is recognised by a Ptgp above zero. An object from a failed or
                ' empty query does not pass this test, so nothing is cached for it.
                If DataFromDatabase.Ptgp > 0 Then

                    Buffer.AddRec(DataFromDatabase)
                    AddFromDatabase = True

                End If

            Catch ex As Exception

            Finally
                ' Runs on every path, including after a successful AddRec. After it, only Buffer
                ' holds the cached data for this call.
                Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)
            End Try


            Return AddFromDatabase

        End Function


        ''' <summary>
        ''' Key-based twin of the name lookup. FindPartGrp writes the requested Ptgp into its object
        ''' before querying, so the key cannot show whether a row came back. A hit is judged instead
        ''' by Name having at least one character.
        ''' </summary>
        Public Function FindPartGrpBuffer(ByVal Database As Database, ByVal Ptgp As Integer, ByVal Buffer As PartGrp) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Ptgp = Ptgp Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Ptgp = Ptgp Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As PartGrp = FindPartGrp(Database, Ptgp)
            ' Example: asking for Ptgp 7 when no such row exists gives a Name of length 0.
            ' FoundData is then False, nothing is cached and the method returns False.
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Sets only the Name search field before Find. The returned object may be an unfilled
        ''' record if Find threw, because the exception is discarded. Callers decide success by Ptgp
        ''' and must release the object.
        ''' </summary>
        Public Function FindPartGrp(ByVal Database As Database, ByVal Name As String) As PartGrp

            Dim Buffer As PartGrp = New PartGrp()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches by Ptgp alone. The caller owns the returned object and tests its Name length to
        ''' decide whether a row was read.
        ''' </summary>
        Public Function FindPartGrp(ByVal Database As Database, ByVal Ptgp As Integer) As PartGrp

            Dim Buffer As PartGrp = New PartGrp()

            Try

                Buffer.Ptgp = Ptgp
                Buffer.PtgpFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Inserts a PartGrp through AddPartGrp and caches it only when the new record carries a
        ''' Ptgp above zero. It returns True for a cached insert, and False for a non-positive key
        ''' or an exception in the check or AddRec. Nothing here looks for an existing record with
        ''' the same name first; that is left to the caller.
        ''' </summary>
        Public Function AddPartGrpBuffer(ByVal Database As Database, ByVal Name As String, ByVal Buffer As PartGrp)

            Dim NewData As PartGrp = AddPartGrp(Database, Name)

            Try

                If NewData.Ptgp > 0 Then

                    Buffer.AddRec(NewData)
                    ' Return captures True before the Finally runs. The Finally then releases
                    ' NewData even on this early exit.
                    Return True

                End If

            Catch ex As Exception

            Finally
                Runtime.InteropServices.Marshal.ReleaseComObject(NewData)
            End Try

            Return False

        End Function


        ''' <summary>
        ''' Fills Name, flags it WhereEqual as the lookups do, and calls Add. Exceptions from Add
        ''' are swallowed and the object is returned either way. AddPartGrpBuffer reads a positive
        ''' Ptgp on it as success.
        ''' </summary>
        Public Function AddPartGrp(ByVal Database As Database, ByVal Name As String) As PartGrp

            Dim Buffer As PartGrp = New PartGrp()


            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Add(Database)

            Catch ex As Exception

            End Try


            Return Buffer

        End Function


        ''' <summary>
        ''' Cache-then-database lookup of a PartDat by Name, with the same case-sensitive match. A
        ''' database hit needs Part above zero. The insert sits inside Try, so an AddRec failure
        ''' becomes a False result.
        ''' </summary>
        Public Function FindPartDatBuffer(ByVal Database As Database, ByVal Name As String, ByVal Buffer As PartDat) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If String.Compare(Buffer.Name, Name) = 0 Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If String.Compare(Buffer.Name, Name) = 0 Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim AddFromDatabase As Boolean
            Dim DataFromDatabase As PartDat = FindPartDat(Database, Name)

            Try

                ' Part is the key of the fetched record. Zero or negative means Find produced no
                ' usable row, so Buffer is left unchanged.
                If DataFromDatabase.Part > 0 Then

                    Buffer.AddRec(DataFromDatabase)
                    AddFromDatabase = True

                End If

            Catch ex As Exception

            Finally
                Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)
            End Try


            Return AddFromDatabase

        End Function


        ''' <summary>
        ''' Looks up a PartDat by its Part key. In the cache the match is plain integer equality. A
        ''' database hit is judged by a non-empty Name, because FindPartDat has already stored the
        ''' requested Part on the object.
        ''' </summary>
        Public Function FindPartDatBuffer(ByVal Database As Database, ByVal Part As Integer, ByVal Buffer As PartDat) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Part = Part Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Part = Part Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As PartDat = FindPartDat(Database, Part)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Part is the only search field set. Callers get the object back even when Find throws,
        ''' and release it after use.
        ''' </summary>
        Public Function FindPartDat(ByVal Database As Database, ByVal Part As Integer) As PartDat

            Dim Buffer As PartDat = New PartDat()

            Try

                Buffer.Part = Part
                Buffer.PartFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Name is the only search field. Two PartDat rows with the same name under different
        ''' groups both qualify, and Ptgp plays no part in the search.
        ''' </summary>
        Public Function FindPartDat(ByVal Database As Database, ByVal Name As String) As PartDat

            Dim Buffer As PartDat = New PartDat()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Creates a PartDat under the group given by Ptgp and caches it when the new record gets a
        ''' Part above zero. Returns True only in that case; a failed Add or an exception gives
        ''' False.
        ''' </summary>
        Public Function AddPartDatBuffer(ByVal Database As Database, ByVal Name As String, ByVal Ptgp As Integer, ByVal Buffer As PartDat)

            Dim NewData As PartDat = AddPartDat(Database, Name, Ptgp)

            Try

                If NewData.Part > 0 Then

                    Buffer.AddRec(NewData)
                    Return True

                End If

            Catch ex As Exception

            Finally
                Runtime.InteropServices.Marshal.ReleaseComObject(NewData)
            End Try

            Return False

        End Function


        ''' <summary>
        ''' Unlike the group inserts, sets no WhereEqual flag. It fills Name, the parent Ptgp and
        ''' Fctr = 1, then calls Add. Ptgp is stored as given with no check that the group exists,
        ''' so callers resolve the group first, for instance with FindPartGrpBuffer or
        ''' AddPartGrpBuffer.
        ''' </summary>
        Public Function AddPartDat(ByVal Database As Database, ByVal Name As String, ByVal Ptgp As Integer) As PartDat

            Dim Buffer As PartDat = New PartDat()


            Try

                Buffer.Name = Name
                Buffer.Ptgp = Ptgp
                Buffer.Fctr = 1
                Buffer.Add(Database)

            Catch ex As Exception

            End Try


            Return Buffer


        End Function


        ''' <summary>
        ''' A PartRev matches only when both Part and Name agree. The same revision name under Part
        ''' 5 and Part 9 counts as two distinct records. A database hit requires Ptrv above zero.
        ''' </summary>
        Public Function FindPartRevBuffer(ByVal Database As Database, ByVal Name As String, ByVal Part As Integer, ByVal Buffer As PartRev) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                ' Part is compared before Name, so the string comparison runs only for records of
                ' the requested part.
                If Buffer.Part = Part Then
                    If String.Compare(Buffer.Name, Name) = 0 Then
                        Return True
                    End If
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Part = Part Then
                        If String.Compare(Buffer.Name, Name) = 0 Then
                            Return True
                        End If
                    End If

                Loop While Buffer.NextRec()

            End If


            ' The query narrows on the same Name and Part pair that the cache scan used.
            Dim DataFromDatabase As PartRev = FindPartRev(Database, Name, Part)
            Dim FoundData As Boolean = DataFromDatabase.Ptrv > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Looks up a PartRev by its own Ptrv key. The cache test is integer equality; a database
        ''' hit is judged by Name length.
        ''' </summary>
        Public Function FindPartRevBuffer(ByVal Database As Database, ByVal Ptrv As Integer, ByVal Buffer As PartRev) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Ptrv = Ptrv Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Ptrv = Ptrv Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As PartRev = FindPartRev(Database, Ptrv)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Only Ptrv is flagged, so one revision is addressed without knowing its part.
        ''' </summary>
        Public Function FindPartRev(ByVal Database As Database, ByVal Ptrv As Integer) As PartRev

            Dim Buffer As PartRev = New PartRev()

            Try

                Buffer.Ptrv = Ptrv
                Buffer.PtrvFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Flags both Name and Part WhereEqual before Find, matching how FindPartRevBuffer keys its
        ''' cache scan.
        ''' </summary>
        Public Function FindPartRev(ByVal Database As Database, ByVal Name As String, ByVal Part As Integer) As PartRev

            Dim Buffer As PartRev = New PartRev()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Part = Part
                Buffer.PartFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Inserts a revision named Name for Part via AddPartRev. It caches the revision only if
        ''' the new record's Ptrv is above zero, and returns True just for that case.
        ''' </summary>
        Public Function AddPartRevBuffer(ByVal Database As Database, ByVal Name As String, ByVal Part As Integer, ByVal Buffer As PartRev)

            Dim NewData As PartRev = AddPartRev(Database, Name, Part)

            Try

                If NewData.Ptrv > 0 Then

                    Buffer.AddRec(NewData)
                    Return True

                End If

            Catch ex As Exception

            Finally
                Runtime.InteropServices.Marshal.ReleaseComObject(NewData)
            End Try

            Return False

        End Function


        ''' <summary>
        ''' Sets Fctr = 1 and stamps Sttm with the current local time converted to UTC. Fntm is
        ''' derived from Sttm before Add is called.
        ''' </summary>
        Public Function AddPartRev(ByVal Database As Database, ByVal Name As String, ByVal Part As Integer) As PartRev

            Dim Buffer As PartRev = New PartRev()


            Try

                Buffer.Name = Name
                Buffer.Part = Part
                Buffer.Fctr = 1
                Buffer.Sttm = Now.ToUniversalTime
                ' DateAdd's "y" interval counts day-of-year units, each a whole day. So 1.0 puts
                ' Fntm exactly one day after Sttm: an Sttm of 10:00 UTC gives an Fntm of 10:00 UTC
                ' on the following day.
                Buffer.Fntm = DateAdd("y", 1.0R, Buffer.Sttm)
                Buffer.Add(Database)

            Catch ex As Exception

            End Try


            Return Buffer


        End Function


        ''' <summary>
        ''' Cache-then-database lookup of a PrcsGrp by case-sensitive name. Unlike the PartGrp name
        ''' lookup, AddRec and the release run straight through with no Try. A database hit needs
        ''' Prgp above zero.
        ''' </summary>
        Public Function FindPrcsGrpBuffer(ByVal Database As Database, ByVal Name As String, ByVal Buffer As PrcsGrp) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If String.Compare(Buffer.Name, Name) = 0 Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If String.Compare(Buffer.Name, Name) = 0 Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As PrcsGrp = FindPrcsGrp(Database, Name)
            Dim FoundData As Boolean = DataFromDatabase.Prgp > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Looks up a PrcsGrp by Prgp. The database result counts as a hit when its Name is
        ''' non-empty, since the requested Prgp is already written onto the object before the query.
        ''' </summary>
        Public Function FindPrcsGrpBuffer(ByVal Database As Database, ByVal Prgp As Integer, ByVal Buffer As PrcsGrp) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Prgp = Prgp Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Prgp = Prgp Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As PrcsGrp = FindPrcsGrp(Database, Prgp)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches PrcsGrp by Prgp only. The object comes back even after a swallowed exception,
        ''' and the caller releases it.
        ''' </summary>
        Public Function FindPrcsGrp(ByVal Database As Database, ByVal Prgp As Integer) As PrcsGrp

            Dim Buffer As PrcsGrp = New PrcsGrp()

            Try

                Buffer.Prgp = Prgp
                Buffer.PrgpFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches PrcsGrp by Name only. FindPrcsGrpBuffer reads Prgp above zero as a hit.
        ''' </summary>
        Public Function FindPrcsGrp(ByVal Database As Database, ByVal Name As String) As PrcsGrp

            Dim Buffer As PrcsGrp = New PrcsGrp()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Inserts a PrcsGrp named Name and caches it when Prgp comes back above zero. NewData is
        ''' released in Finally on both the True and the False path.
        ''' </summary>
        Public Function AddPrcsGrpBuffer(ByVal Database As Database, ByVal Name As String, ByVal Buffer As PrcsGrp)

            Dim NewData As PrcsGrp = AddPrcsGrp(Database, Name)

            Try

                If NewData.Prgp > 0 Then

                    Buffer.AddRec(NewData)
                    Return True

                End If

            Catch ex As Exception

            Finally
                Runtime.InteropServices.Marshal.ReleaseComObject(NewData)
            End Try

            Return False

        End Function


        ''' <summary>
        ''' Same insert shape as AddPartGrp: Name flagged WhereEqual, then Add. Errors are swallowed
        ''' and the object is returned regardless.
        ''' </summary>
        Public Function AddPrcsGrp(ByVal Database As Database, ByVal Name As String) As PrcsGrp

            Dim Buffer As PrcsGrp = New PrcsGrp()


            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Add(Database)

            Catch ex As Exception

            End Try


            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up a PrcsDat by case-sensitive name, first in Buffer, then in the database. A
        ''' fetched record counts when Prcs is above zero.
        ''' </summary>
        Public Function FindPrcsDatBuffer(ByVal Database As Database, ByVal Name As String, ByVal Buffer As PrcsDat) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If String.Compare(Buffer.Name, Name) = 0 Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If String.Compare(Buffer.Name, Name) = 0 Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As PrcsDat = FindPrcsDat(Database, Name)
            Dim FoundData As Boolean = DataFromDatabase.Prcs > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Looks up a PrcsDat by Prcs. A match in Buffer returns with the cursor on it; a database
        ''' hit needs a non-empty Name.
        ''' </summary>
        Public Function FindPrcsDatBuffer(ByVal Database As Database, ByVal Prcs As Integer, ByVal Buffer As PrcsDat) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Prcs = Prcs Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Prcs = Prcs Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As PrcsDat = FindPrcsDat(Database, Prcs)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches by Prcs alone. The caller receives and must release the object.
        ''' </summary>
        Public Function FindPrcsDat(ByVal Database As Database, ByVal Prcs As Integer) As PrcsDat

            Dim Buffer As PrcsDat = New PrcsDat()

            Try

                Buffer.Prcs = Prcs
                Buffer.PrcsFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches by Name alone, so the parent Prgp is not part of the match.
        ''' </summary>
        Public Function FindPrcsDat(ByVal Database As Database, ByVal Name As String) As PrcsDat

            Dim Buffer As PrcsDat = New PrcsDat()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Inserts a PrcsDat under group Prgp via AddPrcsDat. It caches the record and returns True
        ''' only when the new Prcs is above zero.
        ''' </summary>
        Public Function AddPrcsDatBuffer(ByVal Database As Database, ByVal Name As String, ByVal Prgp As Integer, ByVal Buffer As PrcsDat)

            Dim NewData As PrcsDat = AddPrcsDat(Database, Name, Prgp)

            Try

                If NewData.Prcs > 0 Then

                    Buffer.AddRec(NewData)
                    Return True

                End If

            Catch ex As Exception

            Finally
                Runtime.InteropServices.Marshal.ReleaseComObject(NewData)
            End Try

            Return False

        End Function


        ''' <summary>
        ''' Fills Name, parent Prgp and Fctr = 1, then calls Add with no WhereEqual flags. Prgp is
        ''' written as passed, without checking that the group exists.
        ''' </summary>
        Public Function AddPrcsDat(ByVal Database As Database, ByVal Name As String, ByVal Prgp As Integer) As PrcsDat

            Dim Buffer As PrcsDat = New PrcsDat()


            Try

                Buffer.Name = Name
                Buffer.Prgp = Prgp
                Buffer.Fctr = 1
                Buffer.Add(Database)

            Catch ex As Exception

            End Try


            Return Buffer

        End Function

        ''' <summary>
        ''' Looks up a TestGrp by Tsgp. Cache match is integer equality; a database hit is one with
        ''' a non-empty Name.
        ''' </summary>
        Public Function FindTestGrpBuffer(ByVal Database As Database, ByVal Tsgp As Integer, ByVal Buffer As TestGrp) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Tsgp = Tsgp Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Tsgp = Tsgp Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As TestGrp = FindTestGrp(Database, Tsgp)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Looks up a TestGrp by case-sensitive name. After a cache miss, a record with Tsgp above
        ''' zero is appended to Buffer.
        ''' </summary>
        Public Function FindTestGrpBuffer(ByVal Database As Database, ByVal Name As String, ByVal Buffer As TestGrp) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If String.Compare(Buffer.Name, Name) = 0 Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If String.Compare(Buffer.Name, Name) = 0 Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As TestGrp = FindTestGrp(Database, Name)
            Dim FoundData As Boolean = DataFromDatabase.Tsgp > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches TestGrp by Tsgp. The object is returned whether or not Find threw.
        ''' </summary>
        Public Function FindTestGrp(ByVal Database As Database, ByVal Tsgp As Integer) As TestGrp

            Dim Buffer As TestGrp = New TestGrp()

            Try

                Buffer.Tsgp = Tsgp
                Buffer.TsgpFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches TestGrp by Name. The buffered caller checks Tsgp on the result.
        ''' </summary>
        Public Function FindTestGrp(ByVal Database As Database, ByVal Name As String) As TestGrp

            Dim Buffer As TestGrp = New TestGrp()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Inserts a TestGrp and caches it when Tsgp is above zero. True is returned only for that
        ''' case.
        ''' </summary>
        Public Function AddTestGrpBuffer(ByVal Database As Database, ByVal Name As String, ByVal Buffer As TestGrp)

            Dim NewData As TestGrp = AddTestGrp(Database, Name)

            Try

                If NewData.Tsgp > 0 Then

                    Buffer.AddRec(NewData)
                    Return True

                End If

            Catch ex As Exception

            Finally
                Runtime.InteropServices.Marshal.ReleaseComObject(NewData)
            End Try

            Return False

        End Function


        ''' <summary>
        ''' Sets Name with its WhereEqual flag and calls Add. Failures leave Tsgp unchanged from
        ''' whatever the new object holds, and the buffered caller tests it.
        ''' </summary>
        Public Function AddTestGrp(ByVal Database As Database, ByVal Name As String) As TestGrp

            Dim Buffer As TestGrp = New TestGrp()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Add(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up a TestDat by Test. The database hit is judged by Name length, because the
        ''' requested Test is already on the object.
        ''' </summary>
        Public Function FindTestDatBuffer(ByVal Database As Database, ByVal Test As Integer, ByVal Buffer As TestDat) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Test = Test Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Test = Test Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As TestDat = FindTestDat(Database, Test)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Looks up a TestDat by case-sensitive name. A fetched record is cached when its Test key
        ''' is above zero.
        ''' </summary>
        Public Function FindTestDatBuffer(ByVal Database As Database, ByVal Name As String, ByVal Buffer As TestDat) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If String.Compare(Buffer.Name, Name) = 0 Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If String.Compare(Buffer.Name, Name) = 0 Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As TestDat = FindTestDat(Database, Name)
            Dim FoundData As Boolean = DataFromDatabase.Test > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches by Test only. The caller owns the returned object.
        ''' </summary>
        Public Function FindTestDat(ByVal Database As Database, ByVal Test As Integer) As TestDat

            Dim Buffer As TestDat = New TestDat()

            Try

                Buffer.Test = Test
                Buffer.TestFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches by Name only, so two tests of the same name in different groups both qualify.
        ''' </summary>
        Public Function FindTestDat(ByVal Database As Database, ByVal Name As String) As TestDat

            Dim Buffer As TestDat = New TestDat()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Inserts a TestDat in group Tsgp with type Typ via AddTestDat, caching it when Test comes
        ''' back above zero. The Typ that ends up stored may differ from the one passed, as
        ''' AddTestDat shows.
        ''' </summary>
        Public Function AddTestDatBuffer(ByVal Database As Database, ByVal Name As String, ByVal Tsgp As Integer, ByVal Typ As Integer, ByVal Buffer As TestDat)

            Dim NewData As TestDat = AddTestDat(Database, Name, Tsgp, Typ)

            Try

                If NewData.Test > 0 Then

                    Buffer.AddRec(NewData)
                    Return True

                End If

            Catch ex As Exception

            Finally
                Runtime.InteropServices.Marshal.ReleaseComObject(NewData)
            End Try

            Return False

        End Function


        ''' <summary>
        ''' Fills Name, Tsgp, a normalised Typ and Fctr = 1.0, then calls Add. Errors are swallowed
        ''' and the object is returned as is.
        ''' </summary>
        Public Function AddTestDat(ByVal Database As Database, ByVal Name As String, ByVal Tsgp As Integer, ByVal Typ As Integer) As TestDat

            Dim Buffer As TestDat = New TestDat()

            Try

                Buffer.Name = Name
                Buffer.Tsgp = Tsgp
                ' Typ is kept only when it is 1, 2 or 4. Any other value, such as 0, 3 or 8, is
                ' stored as 1, so callers can read back a different Typ from the one they passed.
                Select Case Typ
                    Case 1, 2, 4
                        Buffer.Typ = Typ
                    Case Else
                        Buffer.Typ = 1
                End Select
                Buffer.Fctr = 1.0R
                Buffer.Add(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up a ShftGrp by Shgp through the buffer first. A database hit is judged by a
        ''' non-empty Name.
        ''' </summary>
        Public Function FindShftGrpBuffer(ByVal Database As Database, ByVal Shgp As Integer, ByVal Buffer As ShftGrp) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Shgp = Shgp Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Shgp = Shgp Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As ShftGrp = FindShftGrp(Database, Shgp)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches ShftGrp by Shgp. The caller releases the result.
        ''' </summary>
        Public Function FindShftGrp(ByVal Database As Database, ByVal Shgp As Integer) As ShftGrp

            Dim Buffer As ShftGrp = New ShftGrp()

            Try

                Buffer.Shgp = Shgp
                Buffer.ShgpFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches ShftGrp by Name. No buffered wrapper in this module calls it, so callers test
        ''' the result themselves.
        ''' </summary>
        Public Function FindShftGrp(ByVal Database As Database, ByVal Name As String) As ShftGrp

            Dim Buffer As ShftGrp = New ShftGrp()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up a ShftDat by Shft. Cache equality on the key; a database hit needs a non-empty
        ''' Name.
        ''' </summary>
        Public Function FindShftDatBuffer(ByVal Database As Database, ByVal Shft As Integer, ByVal Buffer As ShftDat) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Shft = Shft Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Shft = Shft Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As ShftDat = FindShftDat(Database, Shft)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches ShftDat by Shft only.
        ''' </summary>
        Public Function FindShftDat(ByVal Database As Database, ByVal Shft As Integer) As ShftDat

            Dim Buffer As ShftDat = New ShftDat()

            Try

                Buffer.Shft = Shft
                Buffer.ShftFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches ShftDat by Name only. The caller decides success from the fields of the
        ''' returned object.
        ''' </summary>
        Public Function FindShftDat(ByVal Database As Database, ByVal Name As String) As ShftDat

            Dim Buffer As ShftDat = New ShftDat()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up a JobGrp by Jbgp. Cache match is integer equality; database success is judged
        ''' by Name length.
        ''' </summary>
        Public Function FindJobGrpBuffer(ByVal Database As Database, ByVal Jbgp As Integer, ByVal Buffer As JobGrp) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Jbgp = Jbgp Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Jbgp = Jbgp Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As JobGrp = FindJobGrp(Database, Jbgp)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Looks up a JobGrp by case-sensitive name.
        ''' </summary>
        Public Function FindJobGrpBuffer(ByVal Database As Database, ByVal Name As String, ByVal Buffer As JobGrp) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If String.Compare(Buffer.Name, Name) = 0 Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If String.Compare(Buffer.Name, Name) = 0 Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As JobGrp = FindJobGrp(Database, Name)
            ' This test accepts any non-zero Jbgp, so a negative key also counts as found and is
            ' cached. AddJobGrpBuffer, by contrast, caches only keys above zero. Example: a
            ' fetched Jbgp of -1 returns True here.
            Dim FoundData As Boolean = DataFromDatabase.Jbgp <> 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches JobGrp by Jbgp. The returned object belongs to the caller.
        ''' </summary>
        Public Function FindJobGrp(ByVal Database As Database, ByVal Jbgp As Integer) As JobGrp

            Dim Buffer As JobGrp = New JobGrp()

            Try

                Buffer.Jbgp = Jbgp
                Buffer.JbgpFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches JobGrp by Name, flagged WhereEqual.
        ''' </summary>
        Public Function FindJobGrp(ByVal Database As Database, ByVal Name As String) As JobGrp

            Dim Buffer As JobGrp = New JobGrp()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Inserts a JobGrp named Name and caches it when Jbgp comes back above zero.
        ''' </summary>
        Public Function AddJobGrpBuffer(ByVal Database As Database, ByVal Name As String, ByVal Buffer As JobGrp)

            Dim NewData As JobGrp = AddJobGrp(Database, Name)

            Try

                If NewData.Jbgp > 0 Then

                    Buffer.AddRec(NewData)
                    Return True

                End If

            Catch ex As Exception

            Finally
                Runtime.InteropServices.Marshal.ReleaseComObject(NewData)
            End Try

            Return False

        End Function


        ''' <summary>
        ''' Sets Name with a WhereEqual flag, calls Add and returns the object even if Add threw.
        ''' </summary>
        Public Function AddJobGrp(ByVal Database As Database, ByVal Name As String) As JobGrp

            Dim Buffer As JobGrp = New JobGrp()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Add(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up a JobDat by case-sensitive name, caching a database record whose Job is above
        ''' zero.
        ''' </summary>
        Public Function FindJobDatBuffer(ByVal Database As Database, ByVal Name As String, ByVal Buffer As JobDat) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If String.Compare(Buffer.Name, Name) = 0 Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If String.Compare(Buffer.Name, Name) = 0 Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As JobDat = FindJobDat(Database, Name)
            Dim FoundData As Boolean = DataFromDatabase.Job > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Looks up a JobDat by Job. The database result counts when Name is non-empty.
        ''' </summary>
        Public Function FindJobDatBuffer(ByVal Database As Database, ByVal Job As Integer, ByVal Buffer As JobDat) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Job = Job Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Job = Job Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As JobDat = FindJobDat(Database, Job)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches JobDat by Job only.
        ''' </summary>
        Public Function FindJobDat(ByVal Database As Database, ByVal Job As Integer) As JobDat

            Dim Buffer As JobDat = New JobDat()

            Try

                Buffer.Job = Job
                Buffer.JobFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches JobDat by Name only, regardless of its Jbgp.
        ''' </summary>
        Public Function FindJobDat(ByVal Database As Database, ByVal Name As String) As JobDat

            Dim Buffer As JobDat = New JobDat()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Inserts a JobDat in group Jbgp via AddJobDat. It is cached, and True returned, when Job
        ''' is above zero.
        ''' </summary>
        Public Function AddJobDatBuffer(ByVal Database As Database, ByVal Name As String, ByVal Jbgp As Integer, ByVal Buffer As JobDat)

            Dim NewData As JobDat = AddJobDat(Database, Name, Jbgp)

            Try

                If NewData.Job > 0 Then

                    Buffer.AddRec(NewData)
                    Return True

                End If

            Catch ex As Exception

            Finally
                Runtime.InteropServices.Marshal.ReleaseComObject(NewData)
            End Try

            Return False

        End Function


        ''' <summary>
        ''' Fills Name, parent Jbgp, Fctr = 1 and an Sttm of the current time converted to UTC, then
        ''' calls Add. Unlike AddPartRev, no Fntm is set here.
        ''' </summary>
        Public Function AddJobDat(ByVal Database As Database, ByVal Name As String, ByVal Jbgp As Integer) As JobDat

            Dim Buffer As JobDat = New JobDat()

            Try

                Buffer.Name = Name
                Buffer.Jbgp = Jbgp
                Buffer.Fctr = 1
                Buffer.Sttm = Now.ToUniversalTime
                Buffer.Add(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' A PartLot matches only when both Part and Name agree, so the same lot name under two
        ''' parts gives two entries. A database hit requires Lot above zero.
        ''' </summary>
        Public Function FindPartLotBuffer(ByVal Database As Database, ByVal Name As String, ByVal Part As Integer, ByVal Buffer As PartLot) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                ' Part is tested before Name, so strings are compared only for lots of the
                ' requested part.
                If Buffer.Part = Part Then
                    If String.Compare(Buffer.Name, Name) = 0 Then
                        Return True
                    End If
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Part = Part Then
                        If String.Compare(Buffer.Name, Name) = 0 Then
                            Return True
                        End If
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As PartLot = FindPartLot(Database, Name, Part)
            Dim FoundData As Boolean = DataFromDatabase.Lot > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Looks up a PartLot by Lot. Cache equality on the key; database success is judged by Name
        ''' length.
        ''' </summary>
        Public Function FindPartLotBuffer(ByVal Database As Database, ByVal Lot As Integer, ByVal Buffer As PartLot) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Lot = Lot Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Lot = Lot Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As PartLot = FindPartLot(Database, Lot)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches by Lot alone. The caller releases the object.
        ''' </summary>
        Public Function FindPartLot(ByVal Database As Database, ByVal Lot As Integer) As PartLot

            Dim Buffer As PartLot = New PartLot()

            Try

                Buffer.Lot = Lot
                Buffer.LotFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Filters on the Name and Part pair with WhereEqual, mirroring the two-field cache test in
        ''' FindPartLotBuffer.
        ''' </summary>
        Public Function FindPartLot(ByVal Database As Database, ByVal Name As String, ByVal Part As Integer) As PartLot

            Dim Buffer As PartLot = New PartLot()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Part = Part
                Buffer.PartFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Inserts a lot named Name for Part and caches it when Lot comes back above zero.
        ''' </summary>
        Public Function AddPartLotBuffer(ByVal Database As Database, ByVal Name As String, ByVal Part As Integer, ByVal Buffer As PartLot)

            Dim NewData As PartLot = AddPartLot(Database, Name, Part)

            Try

                If NewData.Lot > 0 Then

                    Buffer.AddRec(NewData)
                    Return True

                End If

            Catch ex As Exception

            Finally
                Runtime.InteropServices.Marshal.ReleaseComObject(NewData)
            End Try

            Return False

        End Function


        ''' <summary>
        ''' Fills Name, Part and Fctr = 1, stamps Rtest with the current time converted to UTC, then
        ''' calls Add. Exceptions are swallowed.
        ''' </summary>
        Public Function AddPartLot(ByVal Database As Database, ByVal Name As String, ByVal Part As Integer) As PartLot

            Dim Buffer As PartLot = New PartLot()

            Try

                Buffer.Name = Name
                Buffer.Part = Part
                Buffer.Fctr = 1
                Buffer.Rtest = Now.ToUniversalTime()
                Buffer.Add(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up a PartSn by Sn. The cache test is equality on Sn; a database hit needs a
        ''' non-empty Name.
        ''' </summary>
        Public Function FindPartSNBuffer(ByVal Database As Database, ByVal SN As Integer, ByVal Buffer As PartSn) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Sn = SN Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Sn = SN Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As PartSn = FindPartSN(Database, SN)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function

        ''' <summary>
        ''' Searches PartSn by Sn only. The caller must release the result.
        ''' </summary>
        Public Function FindPartSN(ByVal Database As Database, ByVal Sn As Integer) As PartSn

            Dim Buffer As PartSn = New PartSn()

            Try

                Buffer.Sn = Sn
                Buffer.SnFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches PartSn by Name and Part together, both flagged WhereEqual. The caller judges
        ''' success from the returned fields.
        ''' </summary>
        Public Function FindPartSN(ByVal Database As Database, ByVal Name As String, ByVal Part As Integer) As PartSn

            Dim Buffer As PartSn = New PartSn()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Part = Part
                Buffer.PartFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up a LimTyp by Ltyp. A database hit is judged by Name length.
        ''' </summary>
        Public Function FindLimTypBuffer(ByVal Database As Database, ByVal Ltyp As Integer, ByVal Buffer As LimTyp) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Ltyp = Ltyp Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Ltyp = Ltyp Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As LimTyp = FindLimTyp(Database, Ltyp)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Looks up a LimTyp by case-sensitive name.
        ''' </summary>
        Public Function FindLimTypBuffer(ByVal Database As Database, ByVal Name As String, ByVal Buffer As LimTyp) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If String.Compare(Buffer.Name, Name) = 0 Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If String.Compare(Buffer.Name, Name) = 0 Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As LimTyp = FindLimTyp(Database, Name)
            ' Any non-zero Ltyp counts as found here, so a negative key is cached too.
            ' AddLimTypBuffer requires a key above zero.
            Dim FoundData As Boolean = DataFromDatabase.Ltyp <> 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches LimTyp by Ltyp only.
        ''' </summary>
        Public Function FindLimTyp(ByVal Database As Database, ByVal Ltyp As Integer) As LimTyp

            Dim Buffer As LimTyp = New LimTyp()

            Try

                Buffer.Ltyp = Ltyp
                Buffer.LtypFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches LimTyp by Name only.
        ''' </summary>
        Public Function FindLimTyp(ByVal Database As Database, ByVal Name As String) As LimTyp

            Dim Buffer As LimTyp = New LimTyp()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Inserts a LimTyp named Name and caches it, returning True, when Ltyp comes back above
        ''' zero.
        ''' </summary>
        Public Function AddLimTypBuffer(ByVal Database As Database, ByVal Name As String, ByVal Buffer As LimTyp)

            Dim NewData As LimTyp = AddLimTyp(Database, Name)

            Try

                If NewData.Ltyp > 0 Then

                    Buffer.AddRec(NewData)
                    Return True

                End If

            Catch ex As Exception

            Finally
                Runtime.InteropServices.Marshal.ReleaseComObject(NewData)
            End Try

            Return False

        End Function


        ''' <summary>
        ''' Sets Name with a WhereEqual flag and calls Add, returning the object whether or not Add
        ''' threw.
        ''' </summary>
        Public Function AddLimTyp(ByVal Database As Database, ByVal Name As String) As LimTyp

            Dim Buffer As LimTyp = New LimTyp()


            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Add(Database)

            Catch ex As Exception

            End Try


            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up an employee by Empl. A database hit is recognised by a non-empty Epid rather
        ''' than by Name. Buffer must not be Nothing, because CountRec is read straight away.
        ''' </summary>
        Public Function FindEmplInfBuffer(ByVal Database As Database, ByVal Empl As Integer, ByVal Buffer As EmplInf) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Empl = Empl Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Empl = Empl Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As EmplInf = FindEmplInf(Database, Empl)
            Dim FoundData As Boolean = DataFromDatabase.Epid.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Turns an Empl key into its Epid. With a Buffer it goes through FindEmplInfBuffer and its
        ''' cache; without one it queries directly. Any exception gives an empty result.
        ''' </summary>
        Public Function ResolveEpid(ByVal Database As Database, ByVal Empl As Integer, ByVal Buffer As EmplInf) As String

            ' method errs on the side of optimizing runtime performance instead of concise code

            Dim FoundRecord As EmplInf = Nothing

            Try

                ' Is and = share precedence and group left to right. This therefore reads (Buffer
                ' Is Nothing) = False, which is true when a buffer was passed.
                If Buffer Is Nothing = False Then

                    If FindEmplInfBuffer(Database, Empl, Buffer) Then
                        ' Reads Epid from Buffer itself. This relies on FindEmplInfBuffer
                        ' returning True only once Buffer holds the record for Empl.
                        Return Buffer.Epid
                    Else
                        Return ""
                    End If

                Else

                    ' Direct path. FoundRecord is assigned only here, so only this path's object
                    ' is released in Finally. The buffered path releases its temporary inside
                    ' FindEmplInfBuffer.
                    FoundRecord = FindEmplInf(Database, Empl)
                    Return FoundRecord.Epid

                End If

            Catch ex As Exception

                Return ""

            Finally

                ' Guards the release because FoundRecord stays Nothing on the buffered path, and
                ' also when FindEmplInf itself was not reached.
                If FoundRecord Is Nothing = False Then
                    Runtime.InteropServices.Marshal.ReleaseComObject(FoundRecord)
                End If

            End Try

        End Function


        ''' <summary>
        ''' Find-or-create for an employee by Epid. It returns the Empl key from the cache, the
        ''' database or a new insert, and 0 when the insert fails or anything throws. Buffer may be
        ''' Nothing, in which case the cache is skipped entirely.
        ''' </summary>
        Public Function FindAddEmplBuffer(ByVal Database As Database, ByVal Epid As String, ByVal Buffer As EmplInf) As Integer

            If Buffer Is Nothing = False Then

                '  typically, it is much faster to search the buffer for the required record(s) before hitting the database

                If Buffer.CountRec > 0 Then
                    ' StrComp with CompareMethod.Text ignores case. A buffered Epid "ab12"
                    ' therefore matches a request for "AB12", unlike the String.Compare name
                    ' lookups.
                    If StrComp(Buffer.Epid, Epid, CompareMethod.Text) = 0 Then
                        Return Buffer.Empl
                    End If
                End If

                If Buffer.FirstRec() Then
                    Do
                        If StrComp(Buffer.Epid, Epid, CompareMethod.Text) = 0 Then
                            Return Buffer.Empl
                        End If
                    Loop Until (Buffer.NextRec() = False)
                End If

            End If


            '  get the required data, either find it or create it

            Dim DataFromDatabase As EmplInf = FindEmplInf(Database, Epid)
            ' A fetched record counts as existing when Empl is above zero. Otherwise the same
            ' object is reused as the template for the insert below.
            Dim FoundData As Boolean = (DataFromDatabase.Empl > 0)

            Try

                If FoundData = True Then
                    If Buffer Is Nothing = False Then Buffer.AddRec(DataFromDatabase)
                Else
                    ' Creation time is set explicitly to the current time converted to UTC and
                    ' flagged UpdateField, together with Edtm, before the Add below.
                    DataFromDatabase.Crtm = Now.ToUniversalTime
                    DataFromDatabase.CrtmFlag = SQLFlagConstants.UpdateField
                    ' A VB date literal in month/day/year order, giving midnight on 1 January
                    ' 1970.
                    DataFromDatabase.Edtm = #1/1/1970#
                    DataFromDatabase.EdtmFlag = SQLFlagConstants.UpdateField
                    DataFromDatabase.Epid = Epid
                    ' Add is called with NoAutomaticDate after Crtm and Edtm were given explicit
                    ' values. If Add reports False, 0 is returned and nothing is cached.
                    If DataFromDatabase.Add(Database, DatabaseAddConstants.NoAutomaticDate) = False Then
                        Return 0
                    Else
                        If Buffer Is Nothing = False Then Buffer.AddRec(DataFromDatabase)
                    End If
                End If

                ' Empl is evaluated before Finally releases the object, so the caller still
                ' receives the key of an existing or newly added record.
                Return DataFromDatabase.Empl

            Catch ex As Exception

                Return 0

            Finally

                ' Releases the lookup object on every path. Any copy kept for later is whatever
                ' AddRec stored in Buffer.
                Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            End Try

        End Function


        ''' <summary>
        ''' Looks up an employee by Epid, ignoring case as FindAddEmplBuffer does. It never inserts,
        ''' and any non-zero Empl counts as found. Unlike FindAddEmplBuffer, Buffer must not be
        ''' Nothing here.
        ''' </summary>
        Public Function FindEmplInfBuffer(ByVal Database As Database, ByVal Epid As String, ByVal Buffer As EmplInf) As Boolean

            '  typically, it is much faster to search the buffer for the required record(s) before hitting the database

            If Buffer.CountRec > 0 Then
                If StrComp(Buffer.Epid, Epid, CompareMethod.Text) = 0 Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then
                Do
                    If StrComp(Buffer.Epid, Epid, CompareMethod.Text) = 0 Then
                        Return True
                    End If
                Loop Until (Buffer.NextRec() = False)
            End If

            '  get the requested data, if any

            Dim DataFromDatabase As EmplInf = FindEmplInf(Database, Epid)
            ' Uses <> 0 rather than the > 0 in FindAddEmplBuffer, so a negative Empl is treated as
            ' found here but as missing there.
            Dim FoundData As Boolean = (DataFromDatabase.Empl <> 0)
            If FoundData = True Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)
            Return FoundData

        End Function


        ''' <summary>
        ''' Searches EmplInf by Empl. ResolveEpid calls this directly when no buffer is given.
        ''' </summary>
        Public Function FindEmplInf(ByVal Database As Database, ByVal Empl As Integer) As EmplInf

            Dim Buffer As EmplInf = New EmplInf()

            Try

                Buffer.Empl = Empl
                Buffer.EmplFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches EmplInf by Epid with WhereEqual. FindAddEmplBuffer then fills and adds this
        ''' same object when no row was found.
        ''' </summary>
        Public Function FindEmplInf(ByVal Database As Database, ByVal Epid As String) As EmplInf

            Dim Buffer As EmplInf = New EmplInf()

            Try

                Buffer.Epid = Epid
                Buffer.EpidFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up a SecuInf by Secu. A database hit is judged by Name length.
        ''' </summary>
        Public Function FindSecuInfBuffer(ByVal Database As Database, ByVal Secu As Integer, ByVal Buffer As SecuInf) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Secu = Secu Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Secu = Secu Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As SecuInf = FindSecuInf(Database, Secu)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Looks up a SecuInf by name with StrComp Text, so case is ignored. A database record with
        ''' any non-zero Secu is cached.
        ''' </summary>
        Public Function FindSecuInfBuffer(ByVal Database As Database, ByVal Name As String, ByVal Buffer As SecuInf) As Boolean

            '  typically, it is much faster to search the buffer for the required record(s) before hitting the database

            If Buffer.CountRec > 0 Then
                If StrComp(Buffer.Name, Name, CompareMethod.Text) = 0 Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then
                Do
                    If StrComp(Buffer.Name, Name, CompareMethod.Text) = 0 Then
                        Return True
                    End If
                Loop Until (Buffer.NextRec() = False)
            End If

            '  get the requested data, if any

            Dim DataFromDatabase As SecuInf = FindSecuInf(Database, Name)
            Dim FoundData As Boolean = (DataFromDatabase.Secu <> 0)
            If FoundData = True Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)
            Return FoundData

        End Function


        ''' <summary>
        ''' Searches SecuInf by Secu only.
        ''' </summary>
        Public Function FindSecuInf(ByVal Database As Database, ByVal Secu As Integer) As SecuInf

            Dim Buffer As SecuInf = New SecuInf()

            Try

                Buffer.Secu = Secu
                Buffer.SecuFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches SecuInf by Name only. Whether the database match ignores case is up to Find.
        ''' </summary>
        Public Function FindSecuInf(ByVal Database As Database, ByVal Name As String) As SecuInf

            Dim Buffer As SecuInf = New SecuInf()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up a DescGrp by Dsgp. The cache matches on the key; a database hit needs a
        ''' non-empty Name.
        ''' </summary>
        Public Function FindDescGrpBuffer(ByVal Database As Database, ByVal Dsgp As Integer, ByVal Buffer As DescGrp) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Dsgp = Dsgp Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Dsgp = Dsgp Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As DescGrp = FindDescGrp(Database, Dsgp)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches DescGrp by Dsgp. The caller releases the result.
        ''' </summary>
        Public Function FindDescGrp(ByVal Database As Database, ByVal Dsgp As Integer) As DescGrp

            Dim Buffer As DescGrp = New DescGrp()

            Try

                Buffer.Dsgp = Dsgp
                Buffer.DsgpFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches DescGrp by Name. No buffered wrapper here calls it.
        ''' </summary>
        Public Function FindDescGrp(ByVal Database As Database, ByVal Name As String) As DescGrp

            Dim Buffer As DescGrp = New DescGrp()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up a DescDat by Desc, judging a database hit by Name length.
        ''' </summary>
        Public Function FindDescDatBuffer(ByVal Database As Database, ByVal Desc As Integer, ByVal Buffer As DescDat) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Desc = Desc Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Desc = Desc Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As DescDat = FindDescDat(Database, Desc)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches DescDat by Desc alone.
        ''' </summary>
        Public Function FindDescDat(ByVal Database As Database, ByVal Desc As Integer) As DescDat

            Dim Buffer As DescDat = New DescDat()

            Try

                Buffer.Desc = Desc
                Buffer.DescFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Filters on both the parent Dsgp and the Name, so the same name in two groups resolves to
        ''' different records.
        ''' </summary>
        Public Function FindDescDat(ByVal Database As Database, ByVal Name As String, ByVal Dsgp As Integer) As DescDat

            Dim Buffer As DescDat = New DescDat()

            Try

                Buffer.Dsgp = Dsgp
                Buffer.DsgpFlag = SQLFlagConstants.WhereEqual
                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up a PrcsStateDef by State. A database hit is one with a non-empty Name.
        ''' </summary>
        Public Function FindPrcsStateDefBuffer(ByVal Database As Database, ByVal State As Integer, ByVal Buffer As PrcsStateDef) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.State = State Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.State = State Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As PrcsStateDef = FindPrcsStateDef(Database, State)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches PrcsStateDef by State only.
        ''' </summary>
        Public Function FindPrcsStateDef(ByVal Database As Database, ByVal State As Integer) As PrcsStateDef

            Dim Buffer As PrcsStateDef = New PrcsStateDef()

            Try

                Buffer.State = State
                Buffer.StateFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches PrcsStateDef by Name only.
        ''' </summary>
        Public Function FindPrcsStateDef(ByVal Database As Database, ByVal Name As String) As PrcsStateDef

            Dim Buffer As PrcsStateDef = New PrcsStateDef()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up a DocInf by its Id. Cache test on the key; a database hit needs a non-empty
        ''' Name.
        ''' </summary>
        Public Function FindDocInfBuffer(ByVal Database As Database, ByVal ID As Integer, ByVal Buffer As DocInf) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Id = ID Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Id = ID Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As DocInf = FindDocInf(Database, ID)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches DocInf by Id only. The caller owns the returned object.
        ''' </summary>
        Public Function FindDocInf(ByVal Database As Database, ByVal Id As Integer) As DocInf

            Dim Buffer As DocInf = New DocInf()

            Try

                Buffer.Id = Id
                Buffer.IdFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches DocInf by Name only.
        ''' </summary>
        Public Function FindDocInf(ByVal Database As Database, ByVal Name As String) As DocInf

            Dim Buffer As DocInf = New DocInf()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up a WkstInf by Wkst, judging a database hit by Name length.
        ''' </summary>
        Public Function FindWkstInfBuffer(ByVal Database As Database, ByVal Wkst As Integer, ByVal Buffer As WkstInf) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Wkst = Wkst Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Wkst = Wkst Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As WkstInf = FindWkstInf(Database, Wkst)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches WkstInf by Wkst.
        ''' </summary>
        Public Function FindWkstInf(ByVal Database As Database, ByVal Wkst As Integer) As WkstInf

            Dim Buffer As WkstInf = New WkstInf()

            Try

                Buffer.Wkst = Wkst
                Buffer.WkstFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches WkstInf by Name.
        ''' </summary>
        Public Function FindWkstInf(ByVal Database As Database, ByVal Name As String) As WkstInf

            Dim Buffer As WkstInf = New WkstInf()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up a SmplReq by SReq. A database hit is one with a non-empty Name.
        ''' </summary>
        Public Function FindSmplReqBuffer(ByVal Database As Database, ByVal SReq As Integer, ByVal Buffer As SmplReq) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Sreq = SReq Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Sreq = SReq Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As SmplReq = FindSmplReq(Database, SReq)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches SmplReq by Sreq only.
        ''' </summary>
        Public Function FindSmplReq(ByVal Database As Database, ByVal Sreq As Integer) As SmplReq

            Dim Buffer As SmplReq = New SmplReq()

            Try

                Buffer.Sreq = Sreq
                Buffer.SreqFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches SmplReq by Name only.
        ''' </summary>
        Public Function FindSmplReq(ByVal Database As Database, ByVal Name As String) As SmplReq

            Dim Buffer As SmplReq = New SmplReq()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up an AccGrp by Acgp, with database success judged by Name length.
        ''' </summary>
        Public Function FindAccGrpBuffer(ByVal Database As Database, ByVal Acgp As Integer, ByVal Buffer As AccGrp) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Acgp = Acgp Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Acgp = Acgp Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As AccGrp = FindAccGrp(Database, Acgp)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches AccGrp by Acgp.
        ''' </summary>
        Public Function FindAccGrp(ByVal Database As Database, ByVal Acgp As Integer) As AccGrp

            Dim Buffer As AccGrp = New AccGrp()

            Try

                Buffer.Acgp = Acgp
                Buffer.AcgpFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches AccGrp by Name.
        ''' </summary>
        Public Function FindAccGrp(ByVal Database As Database, ByVal Name As String) As AccGrp

            Dim Buffer As AccGrp = New AccGrp()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up an AccDat by Acc. The cache matches on the key; a database hit needs a
        ''' non-empty Name.
        ''' </summary>
        Public Function FindAccDatBuffer(ByVal Database As Database, ByVal Acc As Integer, ByVal Buffer As AccDat) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Acc = Acc Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Acc = Acc Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As AccDat = FindAccDat(Database, Acc)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches AccDat by Acc alone.
        ''' </summary>
        Public Function FindAccDat(ByVal Database As Database, ByVal Acc As Integer) As AccDat

            Dim Buffer As AccDat = New AccDat()

            Try

                Buffer.Acc = Acc
                Buffer.AccFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Filters on both Name and the parent Acgp, so the same name under two groups yields
        ''' different records.
        ''' </summary>
        Public Function FindAccDat(ByVal Database As Database, ByVal Name As String, ByVal Acgp As Integer) As AccDat

            Dim Buffer As AccDat = New AccDat()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Acgp = Acgp
                Buffer.AcgpFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up a CacGrp by Cagp, judging a database hit by Name length.
        ''' </summary>
        Public Function FindCacGrpBuffer(ByVal Database As Database, ByVal Cagp As Integer, ByVal Buffer As CacGrp) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Cagp = Cagp Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Cagp = Cagp Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As CacGrp = FindCacGrp(Database, Cagp)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' The parameter is named Capg but is written to the Cagp field, which is the one flagged
        ''' for the search.
        ''' </summary>
        Public Function FindCacGrp(ByVal Database As Database, ByVal Capg As Integer) As CacGrp

            Dim Buffer As CacGrp = New CacGrp()

            Try

                Buffer.Cagp = Capg
                Buffer.CagpFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches CacGrp by Name only.
        ''' </summary>
        Public Function FindCacGrp(ByVal Database As Database, ByVal Name As String) As CacGrp

            Dim Buffer As CacGrp = New CacGrp()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up a CacDat by Cac. A database hit needs a non-empty Name.
        ''' </summary>
        Public Function FindCacDatBuffer(ByVal Database As Database, ByVal Cac As Integer, ByVal Buffer As CacDat) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Cac = Cac Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Cac = Cac Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As CacDat = FindCacDat(Database, Cac)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches CacDat by Cac only.
        ''' </summary>
        Public Function FindCacDat(ByVal Database As Database, ByVal Cac As Integer) As CacDat

            Dim Buffer As CacDat = New CacDat()

            Try

                Buffer.Cac = Cac
                Buffer.CacFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Filters on Name together with the parent Cagp, both flagged WhereEqual.
        ''' </summary>
        Public Function FindCacDat(ByVal Database As Database, ByVal Name As String, ByVal Cagp As Integer) As CacDat

            Dim Buffer As CacDat = New CacDat()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Cagp = Cagp
                Buffer.CagpFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up a DefGrp by Dfgp, judging a database hit by Name length.
        ''' </summary>
        Public Function FindDefGrpBuffer(ByVal Database As Database, ByVal Dfgp As Integer, ByVal Buffer As DefGrp) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Dfgp = Dfgp Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Dfgp = Dfgp Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As DefGrp = FindDefGrp(Database, Dfgp)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches DefGrp by Dfgp.
        ''' </summary>
        Public Function FindDefGrp(ByVal Database As Database, ByVal Dfgp As Integer) As DefGrp

            Dim Buffer As DefGrp = New DefGrp()

            Try

                Buffer.Dfgp = Dfgp
                Buffer.DfgpFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Searches DefGrp by Name.
        ''' </summary>
        Public Function FindDefGrp(ByVal Database As Database, ByVal Name As String) As DefGrp

            Dim Buffer As DefGrp = New DefGrp()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Looks up a DefDat by Def. The cache matches on the key; a database hit needs a non-empty
        ''' Name.
        ''' </summary>
        Public Function FindDefDatBuffer(ByVal Database As Database, ByVal Def As Integer, ByVal Buffer As DefDat) As Boolean


            ' Typically, it is faster to search the buffer for the required record(s) before hitting the database.

            If Buffer.CountRec > 0 Then
                If Buffer.Def = Def Then
                    Return True
                End If
            End If

            If Buffer.FirstRec() Then

                Do

                    If Buffer.Def = Def Then
                        Return True
                    End If

                Loop While Buffer.NextRec()

            End If


            Dim DataFromDatabase As DefDat = FindDefDat(Database, Def)
            Dim FoundData As Boolean = DataFromDatabase.Name.Length > 0

            If FoundData Then Buffer.AddRec(DataFromDatabase)
            Runtime.InteropServices.Marshal.ReleaseComObject(DataFromDatabase)

            Return FoundData

        End Function


        ''' <summary>
        ''' Searches DefDat by Def alone.
        ''' </summary>
        Public Function FindDefDat(ByVal Database As Database, ByVal Def As Integer) As DefDat

            Dim Buffer As DefDat = New DefDat()

            Try

                Buffer.Def = Def
                Buffer.DefFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Filters on Name and the parent Dfgp, so identical names in different groups stay
        ''' distinct.
        ''' </summary>
        Public Function FindDefDat(ByVal Database As Database, ByVal Name As String, ByVal Dfgp As Integer) As DefDat

            Dim Buffer As DefDat = New DefDat()

            Try

                Buffer.Name = Name
                Buffer.NameFlag = SQLFlagConstants.WhereEqual
                Buffer.Dfgp = Dfgp
                Buffer.DfgpFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Reads SgrpTst records for one Sgrp with no cache in front. The object's Buffer property
        ''' is set before Find, and Test, Tsno and Sbno are flagged OrderByAscending alongside the
        ''' Sgrp filter. The caller walks and releases the returned object.
        ''' </summary>
        Public Function FindSgrpTst(ByVal Database As Database, ByVal Sgrp As Integer) As SgrpTst

            Dim Buffer As SgrpTst = New SgrpTst()

            Try

                Buffer.Buffer = 30000
                Buffer.Sgrp = Sgrp
                Buffer.SgrpFlag = SQLFlagConstants.WhereEqual
                Buffer.TestFlag = SQLFlagConstants.OrderByAscending
                Buffer.TsnoFlag = SQLFlagConstants.OrderByAscending
                Buffer.SbnoFlag = SQLFlagConstants.OrderByAscending
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Reads SgrpLot records for one Sgrp with no ordering flags. Buffer is assigned a smaller
        ''' value than in the other Sgrp readers.
        ''' </summary>
        Public Function FindSgrpLot(ByVal Database As Database, ByVal Sgrp As Integer) As SgrpLot

            Dim Buffer As SgrpLot = New SgrpLot()

            Try

                Buffer.Buffer = 1000
                Buffer.Sgrp = Sgrp
                Buffer.SgrpFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Reads SgrpCmt records for one Sgrp, flagging Crtm OrderByAscending. The object is
        ''' returned even if Find threw.
        ''' </summary>
        Public Function FindSgrpCmt(ByVal Database As Database, ByVal Sgrp As Integer) As SgrpCmt

            Dim Buffer As SgrpCmt = New SgrpCmt()

            Try

                Buffer.Buffer = 30000
                Buffer.Sgrp = Sgrp
                Buffer.SgrpFlag = SQLFlagConstants.WhereEqual
                Buffer.CrtmFlag = SQLFlagConstants.OrderByAscending
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function


        ''' <summary>
        ''' Reads SgrpDsc records for one Sgrp with no ordering flags. The caller must release the
        ''' returned object.
        ''' </summary>
        Public Function FindSgrpDsc(ByVal Database As Database, ByVal Sgrp As Integer) As SgrpDsc

            Dim Buffer As SgrpDsc = New SgrpDsc()

            Try

                Buffer.Buffer = 30000
                Buffer.Sgrp = Sgrp
                Buffer.SgrpFlag = SQLFlagConstants.WhereEqual
                Buffer.Find(Database)

            Catch ex As Exception

            End Try

            Return Buffer

        End Function



    End Module

End Namespace
