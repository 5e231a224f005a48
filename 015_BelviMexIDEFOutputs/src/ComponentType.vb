Option Strict On
Option Explicit On
Imports System.ComponentModel
Imports System.Xml.Serialization

''' <summary>
''' One entry of HeaderType.Components, serialized as a Component element: a part of a group with its lot.
''' </summary>
<Serializable(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.Diagnostics.DebuggerStepThroughAttribute()> _
Public Class ComponentType

   ''' <summary>
   ''' All three fields are Nothing until set, since none has an initializer.
   ''' </summary>
   Private partGroupField As String

   Private partField As String

   Private lotField As String

   ''' <summary>
   ''' Each property becomes a child element of Component with the same name, and one left as
   ''' Nothing is left out of the serialized XML.
   ''' </summary>
   Public Property PartGroup() As String
      Get
         Return Me.partGroupField
      End Get
      Set(ByVal value As String)
         Me.partGroupField = value
      End Set
   End Property

   Public Property Part() As String
      Get
         Return Me.partField
      End Get
      Set(ByVal value As String)
         Me.partField = value
      End Set
   End Property

   ''' <summary>
   ''' Held as plain text, so the lot is written exactly as given with no format check.
   ''' </summary>
   Public Property Lot() As String
      Get
         Return Me.lotField
      End Get
      Set(ByVal value As String)
         Me.lotField = value
      End Set
   End Property

End Class
