' Holds one INI section: its name, its comment lines, and its name/value pairs in a one-based VB
' Collection. AddValue parses or stores pairs and matches names case-insensitively, so a repeated
' name updates the existing entry. GetValue, DeleteValue and the enumerator read the pairs back.
' GetData sorts the pairs and renders the section as INI text.
Imports System.Text

Imports BelviMex.Utility.INI


Namespace Utility.INI

   Public Class Section : Implements System.Collections.IEnumerable

      Private mstrSectionName As String
      ''' <summary>
      ''' One-based Microsoft.VisualBasic Collection of NameValuePair objects, kept in insertion
      ''' order until GetData sorts it.
      ''' </summary>
      Private mcolNameValues As Collection
      Private mcolComments As Collection


      Public Sub New()
         Me.mstrSectionName = ""
         Me.mcolNameValues = New Collection()
         Me.mcolComments = New Collection()
      End Sub

      Public ReadOnly Property Count() As Integer
         Get
            Return Me.mcolNameValues.Count()
         End Get
      End Property

      Public Property SectionName() As String
         Get
            Return Me.mstrSectionName
         End Get
         Set(ByVal Value As String)
            Me.mstrSectionName = Value
         End Set
      End Property

      ''' <summary>
      ''' Renders "[name]", then the comments, then each "name=value" line, then a blank separator
      ''' line. Sorting first reorders the stored pairs permanently, so later enumeration also sees
      ''' them in sorted order.
      ''' </summary>
      Friend Function GetData() As String
         Dim oPair As NameValuePair
         Dim lstrComment As String
         Dim lIndex As Integer
         Dim lsbOutput As StringBuilder

         lsbOutput = New StringBuilder()
         Me.SortNames()

         lsbOutput.Append("[" + Me.mstrSectionName + "]" + vbCrLf)

         For Each lstrComment In Me.mcolComments
            lsbOutput.Append(lstrComment + vbCrLf)
         Next

         For lIndex = 1 To Me.mcolNameValues.Count()
            oPair = Me.mcolNameValues(lIndex)
            lsbOutput.Append(oPair.GetData() + vbCrLf)
         Next

         lsbOutput.Append(vbCrLf)

         Return lsbOutput.ToString()

      End Function

      ''' <summary>
      ''' Parses one "name=value" line, and only the first "=" splits it, so "  Path=C:\a=b " gives
      ''' name "Path" and value "C:\a=b". Inner spaces stay, so "Key = 5" gives name "Key " and
      ''' value " 5". A line without "=" is ignored.
      ''' </summary>
      Public Sub AddValue(ByVal ValueData As String)
         Dim lintPos As Integer
         Dim lstrName As String
         Dim lstrValue As String
         Dim oTrans As TranslatorAscii

         lintPos = ValueData.Trim().IndexOf("=")
         If lintPos = -1 Then Exit Sub

         oTrans = New TranslatorAscii()
         lstrName = ValueData.Trim().Substring(0, lintPos)
         lstrValue = oTrans.Translate(ValueData.Trim().Substring(lintPos + 1), False)

         Me.AddValue(Of String)(lstrName, lstrValue)

         oTrans = Nothing

      End Sub

      ''' <summary>
      ''' Updates the first pair whose name matches without regard to case, keeping its position, or
      ''' else appends a new pair. A value that CStr cannot convert is stored as "".
      ''' </summary>
      Public Sub AddValue(Of T)(ByVal Name As String, ByVal value As T)
         Dim lIndex As Integer
         Dim oPair As NameValuePair
         Dim lobjValue As Object

         lobjValue = value

         For lIndex = 1 To Me.mcolNameValues.Count()
            oPair = Me.mcolNameValues(lIndex)
            If StrComp(oPair.ValueName, Name, vbTextCompare) = 0 Then
               Try
                  oPair.Value = CStr(lobjValue)
               Catch ex As Exception
                  oPair.Value = ""
               End Try
               Exit Sub
            End If
         Next

         oPair = New NameValuePair()

         oPair.ValueName = Name
         Try
            oPair.Value = CStr(lobjValue)
         Catch ex As Exception
            oPair.Value = ""
         End Try

         Me.mcolNameValues.Add(oPair)

      End Sub

      ''' <summary>
      ''' Returns Nothing, not "", when no name matches, so callers can tell a missing entry from an
      ''' empty one.
      ''' </summary>
      Public Function GetValue(ByVal Name As String) As String
         Dim lIndex As Integer
         Dim oPair As NameValuePair

         For lIndex = 1 To Me.mcolNameValues.Count()
            oPair = Me.mcolNameValues(lIndex)
            If StrComp(oPair.ValueName, Name, vbTextCompare) = 0 Then
               Return Tokens.Resolve(oPair.Value)
            End If

         Next
         Return Nothing
      End Function

      ''' <summary>
      ''' Removes only the first match. AddValue never creates two pairs whose names are equal
      ''' ignoring case, so there is at most one.
      ''' </summary>
      Public Sub DeleteValue(ByVal Name As String)
         Dim lIndex As Integer
         Dim oPair As NameValuePair

         For lIndex = 1 To Me.mcolNameValues.Count()
            oPair = Me.mcolNameValues(lIndex)
            If StrComp(oPair.ValueName, Name, vbTextCompare) = 0 Then
               Me.mcolNameValues.Remove(lIndex)
               Exit Sub
            End If

         Next
      End Sub

      ''' <summary>
      ''' Copies the pairs to an array, sorts it with SorterNameValue, and refills the collection in
      ''' that order; the early exit ensures the array is non-empty.
      ''' </summary>
      Private Sub SortNames()
         Dim lcolNameValuePairs() As NameValuePair = Nothing
         Dim oPair As NameValuePair
         Dim loSorter As SorterNameValue

         If Me.mcolNameValues.Count() = 0 Then Exit Sub

         For Each oPair In Me.mcolNameValues
            If lcolNameValuePairs Is Nothing Then
               ReDim lcolNameValuePairs(0)
            Else
               ReDim Preserve lcolNameValuePairs(lcolNameValuePairs.GetUpperBound(0) + 1)
            End If
            lcolNameValuePairs(lcolNameValuePairs.GetUpperBound(0)) = oPair
         Next

         If lcolNameValuePairs.Length > 0 Then
            loSorter = New SorterNameValue()
            Array.Sort(lcolNameValuePairs, loSorter)
            loSorter = Nothing
         End If

         Me.mcolNameValues.Clear()

         For Each oPair In lcolNameValuePairs
            Me.mcolNameValues.Add(oPair)
         Next


      End Sub

      ''' <summary>
      ''' Trims the text and adds a leading ";" when it is missing, so "note" is stored as ";note".
      ''' A comment equal to an existing one, ignoring case, is not added again.
      ''' </summary>
      Public Sub AddComment(ByVal Comment As String)
         Dim lstrValue As String
         Dim lstrComment As String
         Dim lobjComment As Object
         Dim oTrans As TranslatorAscii

         lstrComment = Comment.Trim()
         If lstrComment.StartsWith(";") = False Then
            lstrComment = ";" + lstrComment
         End If

         oTrans = New TranslatorAscii()
         lstrComment = oTrans.Translate(lstrComment, False)

         For Each lobjComment In Me.mcolComments
            lstrValue = CStr(lobjComment)
            If StrComp(lstrComment, lstrValue, vbTextCompare) = 0 Then
               Exit Sub
            End If
         Next

         Me.mcolComments.Add(lstrComment)

         oTrans = Nothing


      End Sub

      ''' <summary>
      ''' Enumerates the NameValuePair objects themselves, in the collection's current order.
      ''' </summary>
      Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
         Return Me.mcolNameValues.GetEnumerator()
      End Function

   End Class

End Namespace
