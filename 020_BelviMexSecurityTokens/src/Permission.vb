' Holds one product, resource and right combination and reports edits to it. Each property setter
' compares the new value with the stored one and raises OnChange only when they differ, which is
' how an owning Permissions list learns of edits. The combination can be written three ways: a
' verbose tagged string from ToString, or a compact form with tags p, pr, re and ri, either
' through an XmlWriter or appended to a StringBuilder.
Option Explicit On
Option Strict On
Option Infer On

Imports System.Xml
Imports System.Text
Imports BelviMex.Security
Imports BelviMex.Security.Extensions
Imports BelviMex.Security.Permissions

''' <summary>A structure that holds a Resource-Right combination.</summary>
Public NotInheritable Class Permission

    ''' <summary>
    ''' Raised after a setter stores a different value; both Permissions.Add overloads subscribe to
    ''' it.
    ''' </summary>
    Friend Event OnChange(sender As Object, e As EventArgs)

    Private meProduct As Products
    Private meResource As Resources
    Private meRight As Rights

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, so no OnChange is raised during construction.
    ''' </summary>
    Public Sub New(Product As Products, Resource As Resources, Right As Rights)
        meProduct = Product
        meResource = Resource
        meRight = Right
    End Sub

    Public Property Product As Products
        Get
            Return meProduct
        End Get
        Set(value As Products)
            ' Assigning the value already held does nothing and raises no event.
            If meProduct <> value Then
                meProduct = value
                RaiseEvent OnChange(Me, New EventArgs)
            End If
        End Set
    End Property

    Public Property Resource As Resources
        Get
            Return meResource
        End Get
        Set(value As Resources)
            If meResource <> value Then
                meResource = value
                RaiseEvent OnChange(Me, New EventArgs)
            End If
        End Set
    End Property

    Public Property Right As Rights
        Get
            Return meRight
        End Get
        Set(value As Rights)
            If meRight <> value Then
                meRight = value
                RaiseEvent OnChange(Me, New EventArgs)
            End If
        End Set
    End Property

    Public Overrides Function ToString() As String
        Dim strTemp As String = "<Permission>"
        strTemp &= "<Product>" & meProduct.ToString() & "</Product>"
        strTemp &= "<Resource>" & meResource.ToString() & "</Resource>"
        strTemp &= "<Right>" & meRight.ToString() & "</Right>"
        strTemp &= "</Permission>"
        Return strTemp
    End Function

    ''' <summary>
    ''' Writes the compact element at the writer's current position; the caller is responsible for
    ''' the surrounding elements and document.
    ''' </summary>
    Friend Sub ToStringXml(writer As XmlWriter)
        writer.WriteStartElement("p")
        writer.WriteElementString("pr", meProduct.ToString())
        writer.WriteElementString("re", meResource.ToString())
        writer.WriteElementString("ri", meRight.ToString())
        writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Produces the same compact shape as ToStringXml as raw text, e.g.
    ''' &lt;p&gt;&lt;pr&gt;A&lt;/pr&gt;&lt;re&gt;B&lt;/re&gt;&lt;ri&gt;C&lt;/ri&gt;&lt;/p&gt; for
    ''' values whose ToString gives A, B and C.
    ''' </summary>
    Friend Sub ToStringFromStringBuilder(sb As StringBuilder)
        sb.AppendFormat("<{0}>", "p")
        sb.AppendFormat("<{0}>{1}</{0}>", "pr", meProduct.ToString())
        sb.AppendFormat("<{0}>{1}</{0}>", "re", meResource.ToString())
        sb.AppendFormat("<{0}>{1}</{0}>", "ri", meRight.ToString())
        sb.AppendFormat("</{0}>", "p")
    End Sub

End Class
