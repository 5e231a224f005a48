' Keeps a list of Permission combinations that forwards edits of any member as one
' collection-level event. Both Add overloads subscribe the list to the item's OnChange,
' HandleOnChange repackages that as a Changed PermissionChangeEventArgs, and Clear and Dispose
' unsubscribe every item. The other insertion and removal members are shadowed to throw, so
' through this type items enter only by Add, which attaches the handler, and leave only by Clear.
' Lookup is an exact-match scan, and the list serialises itself by wrapping each item's compact
' form in a ps element.
Option Explicit On
Option Strict On
Option Infer On

Imports System.Text
Imports System.Xml
Imports BelviMex.Security.Extensions
Imports BelviMex.Security.Permissions

Public NotInheritable Class Permissions
    Inherits List(Of Permission)

#Region " Events "

    Friend Event OnChanged(sender As Object, e As PermissionChangeEventArgs)

    Dim mboolIsAdmin As Boolean

#End Region

#Region " Constructors & finalizers "

#Region " New "
    Sub New()
        MyBase.New()

    End Sub

#End Region

#Region " Dispose "
    ''' <summary>
    ''' Detaches the list from every item without emptying it, so later edits to the items no longer
    ''' raise OnChanged; any exceptions are swallowed.
    ''' </summary>
    Public Sub Dispose()
        Try
            Dim item As Permission
            For Each item In Me
                Try
                    RemoveHandler item.OnChange, AddressOf Me.HandleOnChange
                Catch exRemove As Exception
                End Try
            Next
        Catch ex As Exception
        End Try

    End Sub
#End Region

#End Region

#Region " Methods "

#Region " HandleOnChange"
    Private Sub HandleOnChange(sender As Object, e As EventArgs)
        Try
            ' The sender is the Permission whose setter fired; the event is re-raised with the
            ' list itself as sender, and exceptions from subscribers are swallowed.
            Dim pe As New PermissionChangeEventArgs(UserToken.UserTokenChangeType.Changed, CType(sender, Permission))
            RaiseEvent OnChanged(Me, pe)
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " Add "
    Public Overloads Sub Add(item As Permission)
        ' Rejecting Nothing before storing keeps every element subscribable; the other overload
        ' needs no check because it creates its own item.
        If item Is Nothing Then
            Throw New ArgumentNullException("item")
        End If

        MyBase.Add(item)

        AddHandler item.OnChange, AddressOf Me.HandleOnChange
    End Sub

    Public Overloads Sub Add(Product As Products, Resource As Resources, Right As Rights)
        Dim item As Permission = New Permission(Product, Resource, Right)
        MyBase.Add(item)

        AddHandler item.OnChange, AddressOf Me.HandleOnChange
    End Sub
#End Region

#Region " HasPermission "
    ''' <summary>
    ''' Returns True only when one item matches all three values exactly; e.g. an item (P, R, Read)
    ''' does not satisfy a query for (P, R, Write), and an empty list gives False.
    ''' </summary>
    Public Function HasPermission(Product As Products, Resource As Resources, Right As Rights) As Boolean
        Try
            Dim item As Permission
            For Each item In Me
                If item.Product = Product AndAlso item.Resource = Resource AndAlso item.Right = Right Then
                    Return True
                End If
            Next

        Catch ex As Exception

        End Try

        Return False

    End Function
#End Region

#End Region

#Region " Properties "

    Public Overloads ReadOnly Property Count() As Integer
        Get
            Try
                Return MyBase.Count
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property

#End Region

#Region " Clear "
    Public Overloads Sub Clear()
        Try

            Dim item As Permission
            ' Handlers are removed before MyBase.Clear, while the items can still be iterated.
            For Each item In Me
                Try
                    RemoveHandler item.OnChange, AddressOf Me.HandleOnChange
                Catch ex As Exception
                End Try
            Next

            MyBase.Clear()
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region " Not Supported Methods "

    Public Shadows Sub AddRange(collection As IEnumerable(Of Permission))
        Throw New NotSupportedException
    End Sub

    Public Shadows Sub Insert(Index As Integer, item As Permission)
        Throw New NotSupportedException
    End Sub

    Public Shadows Sub InsertRange(index As Integer, collection As IEnumerable(Of Permission))
        Throw New NotSupportedException
    End Sub

    Public Shadows Function Remove(item As Permission) As Boolean
        Throw New NotSupportedException
    End Function

    Public Shadows Function RemoveAll(match As Predicate(Of Permission)) As Integer
        Throw New NotSupportedException
    End Function

    Public Shadows Sub RemoveAt(Index As Integer)
        Throw New NotSupportedException
    End Sub

    Public Shadows Sub RemoveRange(Index As Integer, count As Integer)
        Throw New NotSupportedException
    End Sub

#End Region

#Region " ToString "

    Public Overrides Function ToString() As String
        Return MyBase.ToString
    End Function

    ''' <summary>
    ''' Writes a ps element holding one p element per item in list order; an empty list yields an
    ''' empty ps element.
    ''' </summary>
    Friend Sub ToStringXml(writer As XmlWriter)
        writer.WriteStartElement("ps")
        For Each sitem As Permission In Me
            sitem.ToStringXml(writer)
        Next
        writer.WriteEndElement()
    End Sub

    Friend Sub ToStringFromStringBuilder(sb As StringBuilder)
        sb.AppendFormat("<{0}>", "ps")
        For Each sitem As Permission In Me
            sitem.ToStringFromStringBuilder(sb)
        Next
        sb.AppendFormat("</{0}>", "ps")

    End Sub

#End Region

End Class
