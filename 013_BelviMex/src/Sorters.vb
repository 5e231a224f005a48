Option Strict On
Option Explicit On

Imports BelviMex.Utility.INI

#Region "Sorters"
''' <summary>
''' Orders NameValuePair items by ValueName, ignoring case. A Nothing argument, or one that is not a
''' NameValuePair, fails the CType or casts to Nothing. Either way it is compared as an empty name,
''' so such items sort before any named item.
''' </summary>
Class SorterNameValue
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

        Dim oNameX As NameValuePair = Nothing
        Dim oNameY As NameValuePair = Nothing

        Try
            oNameX = CType(x, NameValuePair)
        Catch oException As Exception
        End Try
        Try
            oNameY = CType(y, NameValuePair)
        Catch oException As Exception
        End Try

        If oNameX Is Nothing Then
            oNameX = New NameValuePair
            oNameX.ValueName = ""
        End If
        If oNameY Is Nothing Then
            oNameY = New NameValuePair
            oNameY.ValueName = ""
        End If

        ' Both names are upper-cased before comparing, so "port" and "PORT" return 0, while "A"
        ' against "b" becomes "A" < "B" and returns -1.
        If oNameX.ValueName.ToUpper < oNameY.ValueName.ToUpper Then
            Compare = -1
        ElseIf oNameX.ValueName.ToUpper = oNameY.ValueName.ToUpper Then
            Compare = 0
        Else
            Compare = 1
        End If

    End Function
End Class

''' <summary>
''' Uses the same scheme as SorterNameValue but keyed on SectionName. SortSections uses it to order
''' sections case-insensitively before they are written out.
''' </summary>
Class SorterSection
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

        Dim oNameX As Section = Nothing
        Dim oNameY As Section = Nothing

        Try
            oNameX = CType(x, Section)
        Catch oException As Exception
        End Try
        Try
            oNameY = CType(y, Section)
        Catch oException As Exception
        End Try

        If oNameX Is Nothing Then
            oNameX = New Section
            oNameX.SectionName = ""
        End If
        If oNameY Is Nothing Then
            oNameY = New Section
            oNameY.SectionName = ""
        End If

        If oNameX.SectionName.ToUpper < oNameY.SectionName.ToUpper Then
            Compare = -1
        ElseIf oNameX.SectionName.ToUpper = oNameY.SectionName.ToUpper Then
            Compare = 0
        Else
            Compare = 1
        End If

    End Function
End Class
#End Region
