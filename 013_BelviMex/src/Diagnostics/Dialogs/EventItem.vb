' EventItem holds one diagnostic log entry, built either from separate values or by parsing one
' tab-separated text line, and EventItemSorter orders EventItem objects by a chosen column and
' direction. The text constructor splits the line into five fields, turns the first into a Date
' through ParseDate and the second into an EventSeverity, and splits the last into a description
' and optional event data. It marks the item Loaded only when all of that succeeds. The sorter
' reads only the public properties. When timestamps are equal it falls back to Index, so each
' item's Index should reflect its original position in the list.
#Region " Option Statements "

Option Explicit On
Option Strict On

#End Region

#Region " Imports "

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Globalization
Imports System.Windows.Forms
Imports BelviMex.Diagnostics.EventLogger

#End Region

Namespace Diagnostics.Dialogs

#Region " Classes "

#Region " EventItem "

#Region " Declarations "
    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' A class to handle events appropriately
    ''' </summary>
    ''' ----------------------------------------------------------------------------

    Public Class EventItem
#End Region

#Region " Private Declarations "

        Private mdtTimeStamp As Date
        Private meType As EventSeverity
        Private mstrSource As String
        Private mstrCategory As String
        Private mstrDescription As String
        ''' <summary>
        ''' Filled only by the text constructor, when the last field holds a second part after "~~",
        ''' or through the EventData property.
        ''' </summary>
        Private mstrEventData As String
        ''' <summary>
        ''' The sorter uses this as the tie-breaker when two timestamps are equal.
        ''' </summary>
        Private miIndex As Integer

        ''' <summary>
        ''' Set to True only at the end of a successful text parse; the other two constructors leave
        ''' it False even though they fill every other field except event data.
        ''' </summary>
        Private mboolLoaded As Boolean
#End Region

#Region " Constructors "

        ''' --------------------------------------------------------------------------------
        ''' <summary>
        ''' Default constructor
        ''' </summary>
        ''' ----------------------------------------------------------------------------
        Public Sub New()
        End Sub

        ''' --------------------------------------------------------------------------------
        ''' <summary>
        ''' A constructor that accepts values as params
        ''' </summary>
        ''' ----------------------------------------------------------------------------
        Public Sub New(ByVal ItemTimeStamp As Date, _
            ByVal ItemType As EventSeverity, _
            ByVal ItemSource As String, _
            ByVal ItemCategory As String, _
            ByVal ItemDescription As String, _
            ByVal Index As Integer)
            ' The values are stored as given, with no checks.
            mdtTimeStamp = ItemTimeStamp
            meType = ItemType
            mstrSource = ItemSource
            mstrCategory = ItemCategory
            mstrDescription = ItemDescription
            miIndex = Index
        End Sub
#End Region

#Region " Public Methods "

        ''' ----------------------------------------------------------------------------
        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' ----------------------------------------------------------------------------
        Public Sub New(ByVal ItemContents As String, _
             ByVal Index As Integer)

            ' // remove null characters
            ItemContents = ItemContents.Replace(Chr(0), "")

            ' The locals carry field-naming prefixes but belong to this constructor only.
            Dim mastrFields() As String
            Dim mstrSeperators As Char = "~"c
            ' This one-element array holds the two-character marker "~~" that splits the last
            ' field into description and event data.
            Dim mastrSub() As String = {mstrSeperators & mstrSeperators}

            ' A line that does not split into exactly five tab-separated parts skips all parsing
            ' without throwing, so callers must check Loaded to tell a skipped line from a parsed
            ' one.
            mastrFields = ItemContents.Split(CChar(vbTab))

            If mastrFields.Length = 5 Then
                Try
                    miIndex = Index
                    ' // split out timestamp
                    Me.mdtTimeStamp = Me.ParseDate(mastrFields(0))

                    ' // type
                    Dim meTemp As String = mastrFields(1)
                    ' TrimEnd removes every trailing tilde, not just one: "Warning~~" becomes
                    ' "Warning".
                    If meTemp.EndsWith(CChar(mstrSeperators)) Then
                        meTemp = meTemp.TrimEnd(CChar(mstrSeperators))
                    End If
                    ' Enum.Parse is case-sensitive and throws when the text is neither a member
                    ' name nor a number; that exception reaches the outer Catch and is rethrown,
                    ' so Loaded stays False.
                    Me.meType = CType([Enum].Parse(GetType(EventSeverity), meTemp), EventSeverity)

                    ' // source
                    meTemp = mastrFields(2)
                    If meTemp.EndsWith(CChar(mstrSeperators)) Then
                        meTemp = meTemp.TrimEnd(CChar(mstrSeperators))
                    End If
                    Me.mstrSource = meTemp

                    ' // category
                    meTemp = mastrFields(3)
                    If meTemp.EndsWith(CChar(mstrSeperators)) Then
                        meTemp = meTemp.TrimEnd(CChar(mstrSeperators))
                    End If
                    Me.mstrCategory = meTemp

                    ' A failure in the description split is contained here, so the item still
                    ' loads with the untrimmed raw last field as its description.
                    Try
                        Dim mastrDescription() As String
                        meTemp = mastrFields(4)
                        If meTemp.EndsWith(CChar(mstrSeperators)) Then
                            meTemp = meTemp.TrimEnd(CChar(mstrSeperators))
                        End If
                        ' Trailing tildes are trimmed before this split, so "Disk full~~" yields
                        ' only a description. "Disk full~~code 5" yields description "Disk full"
                        ' and event data "code 5".
                        mastrDescription = meTemp.Split(mastrSub, _
                            StringSplitOptions.None)
                        Me.mstrDescription = mastrDescription(0)
                        ' UBound above zero means the marker was found. Anything after a second
                        ' "~~" lands in later elements and is ignored.
                        If UBound(mastrDescription) > 0 Then
                            Me.mstrEventData = mastrDescription(1)
                        End If
                    Catch ex As Exception
                        Me.mstrDescription = mastrFields(4)
                    End Try

                    ' Reached only when the timestamp, type, source, category and description
                    ' steps have all run without an uncaught exception.
                    Me.mboolLoaded = True
                Catch ex As Exception
                    ' Type-parse errors and similar failures go to the caller, so a malformed type
                    ' field throws instead of returning an unloaded item.
                    Throw ex
                End Try
            End If
        End Sub
#End Region

#Region " Private Methods "

        ''' ----------------------------------------------------------------------------
        ''' <summary>
        ''' Parses the file timestamp into a date that can be formatted the way we 
        ''' want.
        ''' </summary>
        ''' ----------------------------------------------------------------------------
        Private Function ParseDate(ByVal value As String) As Date
            ' Expects text of the form month/day/year, a space, then
            ' hours:minutes:seconds:fraction. The date part is month first, because
            ' astrDateParts(2) is passed as the year and astrDateParts(0) as the month.
            Try
                Dim vtmpdate As New Date
                ' Split is the Visual Basic runtime function. Anything after a second space is
                ' ignored.
                Dim astrParts() As String = Split(value, " ")
                Dim astrDateParts() As String = Split(astrParts(0), "/")
                Dim astrTimeParts() As String = Split(astrParts(1), ":")

                ' The Date constructor throws for out-of-range parts, such as month 13 or hour 24.
                ' The Catch below absorbs that.
                vtmpdate = New Date(Convert.ToInt32( _
                    astrDateParts(2)), _
                    Convert.ToInt32( _
                    astrDateParts(0)), _
                    Convert.ToInt32( _
                    astrDateParts(1)), _
                    Convert.ToInt32( _
                    astrTimeParts(0)), _
                    Convert.ToInt32( _
                    astrTimeParts(1)), _
                    Convert.ToInt32(astrTimeParts(2)))

                ' The fraction is divided by 10000 with floating-point division, so a fraction of
                ' 5000000 adds 500 milliseconds and 1234567 adds about 123.46 milliseconds.
                Return vtmpdate.AddMilliseconds( _
                    Convert.ToInt32( _
                    astrTimeParts(3)) / 10000)

            Catch ex As Exception
            End Try
        End Function
#End Region

#Region " Public Accessors "

        ''' ----------------------------------------------------------------------------
        ''' <summary>
        ''' Returns if the object loaded properly
        ''' </summary>
        ''' ----------------------------------------------------------------------------
        Public ReadOnly Property Loaded() As Boolean
            Get
                ' False means either the text did not have five fields or the item was built with
                ' one of the other constructors.
                Return Me.mboolLoaded
            End Get
        End Property

        ''' ----------------------------------------------------------------------------
        ''' <summary>
        ''' A timestamp for the event
        ''' </summary>
        ''' ----------------------------------------------------------------------------
        Public Property TimeStamp() As Date
            Get
                ' For a parsed item whose timestamp text was malformed, this holds the default
                ' Date value. ParseDate swallowed the error and returned nothing.
                Return Me.mdtTimeStamp
            End Get
            Set(ByVal Value As Date)
                mdtTimeStamp = Value
            End Set
        End Property

        ''' ----------------------------------------------------------------------------
        ''' <summary>
        ''' Event type
        ''' </summary>
        ''' ----------------------------------------------------------------------------
        Public Property Type() As EventSeverity
            Get
                Return Me.meType
            End Get
            Set(ByVal Value As EventSeverity)
                meType = Value
            End Set
        End Property

        ''' ----------------------------------------------------------------------------
        ''' <summary>
        ''' Source of the error
        ''' </summary>
        ''' ----------------------------------------------------------------------------
        Public Property Source() As String
            Get
                Return Me.mstrSource
            End Get
            Set(ByVal Value As String)
                mstrSource = Value
            End Set
        End Property

        ''' ----------------------------------------------------------------------------
        ''' <summary>
        ''' Category of the error
        ''' </summary>
        ''' ----------------------------------------------------------------------------
        Public Property Category() As String
            Get
                Return Me.mstrCategory
            End Get
            Set(ByVal Value As String)
                mstrCategory = Value
            End Set
        End Property

        ''' ----------------------------------------------------------------------------
        ''' <summary>
        ''' Description of the error
        ''' </summary>
        ''' ----------------------------------------------------------------------------
        Public Property Description() As String
            Get
                Return Me.mstrDescription
            End Get
            Set(ByVal Value As String)
                mstrDescription = Value
            End Set
        End Property

        ''' ----------------------------------------------------------------------------
        ''' <summary>
        ''' EventData of the error
        ''' </summary>
        ''' ----------------------------------------------------------------------------
        Public Property EventData() As String
            Get
                Return Me.mstrEventData
            End Get
            Set(ByVal Value As String)
                mstrEventData = Value
            End Set
        End Property

        ''' ----------------------------------------------------------------------------
        ''' <summary>
        ''' Index to identify origin in list
        ''' </summary>
        ''' ----------------------------------------------------------------------------
        Public Property Index() As Integer
            Get
                ' Compare falls back to this value when two items have the same TimeStamp.
                Return Me.miIndex
            End Get
            Set(ByVal Value As Integer)
                miIndex = Value
            End Set
        End Property

#End Region

    End Class

#End Region

#Region " EventItemSorter "

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Class to handle sorting of events
    ''' </summary>
    ''' ----------------------------------------------------------------------------
    Friend Class EventItemSorter
#Region " Declaration "
        Implements IComparer(Of EventItem)

        ''' <summary>
        ''' Raised once for each Compare call whose sort order is not None, before any field is
        ''' read. It passes no arguments, so handlers can only count or react to comparisons.
        ''' </summary>
        Event OnCompare()

        ''' <summary>
        ''' The member values follow the order of the five tab-separated fields in the text line,
        ''' from timestamp at zero to description at four.
        ''' </summary>
        Friend Enum EventItemFields
            TimeStamp = 0
            Type = 1
            Source = 2
            Category = 3
            Description = 4
        End Enum
#End Region

#Region " Private Declarations "
        Private Const DATEFORMATCOMPARABLE As String = "yyyy.MM.dd.HH.mm.ss.ffffff"

#End Region

#Region " Public Declarations "
        ''' <summary>
        ''' Both fields are public and read on every Compare call, so changing them between sorts
        ''' changes the order without creating a new sorter.
        ''' </summary>
        Public SortOrder As SortOrder
        Public SortColumn As EventItemFields

#End Region

#Region " Constructors "
        ''' --------------------------------------------------------------------------------
        ''' <summary>
        ''' Constructor for default sorts
        ''' </summary>
        ''' ----------------------------------------------------------------------------
        Public Sub New()
            ' The default is ascending by timestamp, with Index breaking ties.
            Me.New(SortOrder.Ascending, EventItemFields.TimeStamp)
        End Sub

        ''' --------------------------------------------------------------------------------
        ''' <summary>
        ''' Constructor for custom sort order
        ''' </summary>
        ''' ----------------------------------------------------------------------------
        Public Sub New(ByVal InitialSortOrder As SortOrder)
            Me.New(InitialSortOrder, EventItemFields.TimeStamp)
        End Sub

        ''' --------------------------------------------------------------------------------
        ''' <summary>
        ''' Constructor for custom sort order and columns
        ''' </summary>
        ''' ----------------------------------------------------------------------------
        Public Sub New(ByVal InitialSortOrder As SortOrder, _
            ByVal InitialSortColumn As EventItemFields)
            Me.SortOrder = InitialSortOrder
            Me.SortColumn = InitialSortColumn
        End Sub
#End Region

#Region " Public Methods "
        ''' <summary>
        ''' A positive result places x after y. Descending order is produced by swapping the
        ''' operands, not by negating the result.
        ''' </summary>
        Public Function Compare(ByVal x As EventItem, ByVal y As EventItem) As Integer Implements IComparer(Of EventItem).Compare

            ' // if no sort, return early
            If Me.SortOrder = System.Windows.Forms.SortOrder.None Then
                ' With no sort order every pair compares equal, so the resulting order is whatever
                ' the sorting routine leaves, which need not match the input order.
                Return 0
            End If

            ' // raise event
            RaiseEvent OnCompare()

            Dim strSortA As String = Nothing

            Dim strSortB As String = Nothing

            Select Case Me.SortColumn
                Case EventItemFields.TimeStamp
                    If Me.SortOrder = System.Windows.Forms.SortOrder.Ascending Then
                        ' Equal timestamps fall back to Index. Two items at the same moment with
                        ' indexes 7 and 3 sort as 3 then 7, which keeps the ordering
                        ' deterministic.
                        If x.TimeStamp = y.TimeStamp Then
                            Dim comp1 As New Collections.Comparer( _
                                System.Globalization.CultureInfo.InvariantCulture)
                            Return comp1.Compare(x.Index, y.Index)
                        Else
                            Return Date.Compare(x.TimeStamp, y.TimeStamp)
                        End If
                    ElseIf Me.SortOrder = System.Windows.Forms.SortOrder.Descending Then
                        ' Both the timestamp and the Index comparison are reversed here, so
                        ' indexes 7 and 3 with the same time sort as 7 then 3.
                        If y.TimeStamp = x.TimeStamp Then
                            Dim comp2 As New Collections.Comparer( _
                                CultureInfo.InvariantCulture)
                            Return comp2.Compare(y.Index, x.Index)
                        Else
                            Return Date.Compare(y.TimeStamp, x.TimeStamp)
                        End If
                    Else
                        ' Any SortOrder value other than Ascending, Descending or None compares as
                        ' equal.
                        Return 0
                    End If
                Case EventItemFields.Type
                    ' The severity is compared by its member name as text, so the order is
                    ' alphabetical by name and not by the enum's numeric value.
                    strSortA = x.Type.ToString
                    strSortB = y.Type.ToString
                Case EventItemFields.Source
                    strSortA = x.Source
                    strSortB = y.Source
                Case EventItemFields.Category
                    strSortA = x.Category
                    strSortB = y.Category
                Case EventItemFields.Description
                    ' Appending the event data lets items with equal descriptions be ordered by
                    ' their event data. A missing event data value adds nothing after the space.
                    strSortA = x.Description & " " & x.EventData
                    strSortB = y.Description & " " & y.EventData
                Case Else
                    Return 0
            End Select

            ' Comparison ignores case under the invariant culture, so "Disk" and "DISK" are equal.
            ' A Nothing source or category sorts before any string. The string columns have no
            ' Index tie-break, so equal values may land in any order.
            Dim comp As New CaseInsensitiveComparer(CultureInfo.InvariantCulture)
            Dim InstanceResult As Integer = 0
            If Me.SortOrder = SortOrder.Ascending Then
                InstanceResult = comp.Compare(strSortA, strSortB)
            ElseIf Me.SortOrder = SortOrder.Descending Then
                ' Swapping the operands reverses the case-insensitive order for descending sorts.
                InstanceResult = comp.Compare(strSortB, strSortA)
            Else
                InstanceResult = 0
            End If
            Return InstanceResult

        End Function
#End Region

    End Class
#End Region

#End Region

End Namespace
