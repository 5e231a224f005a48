Option Strict On
Option Explicit On
Imports System.ComponentModel
Imports System.Xml.Serialization

''' <summary>
''' A named item of a group (workstation, part, process, job, shift or descriptor) in HeaderType; Prompt, when set, asks for the item.
''' </summary>
<Serializable(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.Diagnostics.DebuggerStepThroughAttribute()> _
Public Class DescriptorType

   Private groupField As String

   Private itemField As String

   Private promptField As String

   Public Property Group() As String
      Get
         Return Me.groupField
      End Get
      Set(ByVal value As String)
         Me.groupField = value
      End Set
   End Property

   Public Property Item() As String
      Get
         Return Me.itemField
      End Get
      Set(ByVal value As String)
         Me.itemField = value
      End Set
   End Property

   <XmlAttribute()> _
   Public Property Prompt() As String
      Get
         Return Me.promptField
      End Get
      Set(ByVal value As String)
         Me.promptField = value
      End Set
   End Property

End Class
