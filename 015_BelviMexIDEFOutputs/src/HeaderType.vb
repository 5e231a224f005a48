' Describes a header block for XML serialization. File name, size, lot and employee are held as
' strings. Workstation, part, process, job and shift are single DescriptorType objects, and
' comments, components, descriptors and characteristics are arrays. XmlSerializer reads and writes
' the class only through its public properties, each of which just wraps a private field. The Xml
' attributes fix the document shape: each array becomes a wrapper element with singular child
' names, and Size is declared as an XML integer while it is held as a string.
Option Strict On
Option Explicit On
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports BelviMex.Forms

<Serializable(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.Diagnostics.DebuggerStepThroughAttribute()> _
Public Class HeaderType

   Private fileField As String

   ''' <summary>
   ''' Arrays rather than lists: Nothing leaves the wrapper element out on output, while an empty
   ''' array writes an empty wrapper.
   ''' </summary>
   Private commentsField() As CommentType

   Private sizeField As String

   Private employeeField As String

   Private workstationField As DescriptorType

   Private partField As DescriptorType

   Private processField As DescriptorType

   Private jobField As DescriptorType

   Private lotField As String

   Private shiftField As DescriptorType

   Private componentsField() As ComponentType

   Private descriptorsField() As DescriptorType

   Private characteristicsField() As CharacteristicType

   Public Property File() As String
      Get
         Return Me.fileField
      End Get
      Set(ByVal value As String)
         Me.fileField = value
      End Set
   End Property

   ''' <summary>
   ''' With IsNullable False, Nothing items inside the array get no xsi:nil placeholder element.
   ''' </summary>
   <XmlArrayItem("Comment", IsNullable:=False)> _
   Public Property Comments() As CommentType()
      Get
         Return Me.commentsField
      End Get
      Set(ByVal value As CommentType())
         Me.commentsField = value
      End Set
   End Property

   ''' <summary>
   ''' DataType integer marks the string as xs:integer, so it must hold whole-number text such as
   ''' "1024" for the output to match that type.
   ''' </summary>
   <XmlElement(DataType:="integer")> _
   Public Property Size() As String
      Get
         Return Me.sizeField
      End Get
      Set(ByVal value As String)
         Me.sizeField = value
      End Set
   End Property

   Public Property Employee() As String
      Get
         Return Me.employeeField
      End Get
      Set(ByVal value As String)
         Me.employeeField = value
      End Set
   End Property

   ''' <summary>
   ''' Workstation, Part, Process, Job and Shift share DescriptorType and each appears once, unlike
   ''' the Descriptors list below; Lot stays a plain string.
   ''' </summary>
   Public Property Workstation() As DescriptorType
      Get
         Return Me.workstationField
      End Get
      Set(ByVal value As DescriptorType)
         Me.workstationField = value
      End Set
   End Property

   Public Property Part() As DescriptorType
      Get
         Return Me.partField
      End Get
      Set(ByVal value As DescriptorType)
         Me.partField = value
      End Set
   End Property

   Public Property Process() As DescriptorType
      Get
         Return Me.processField
      End Get
      Set(ByVal value As DescriptorType)
         Me.processField = value
      End Set
   End Property

   Public Property Job() As DescriptorType
      Get
         Return Me.jobField
      End Get
      Set(ByVal value As DescriptorType)
         Me.jobField = value
      End Set
   End Property

   Public Property Lot() As String
      Get
         Return Me.lotField
      End Get
      Set(ByVal value As String)
         Me.lotField = value
      End Set
   End Property

   Public Property Shift() As DescriptorType
      Get
         Return Me.shiftField
      End Get
      Set(ByVal value As DescriptorType)
         Me.shiftField = value
      End Set
   End Property

   ''' <summary>
   ''' Components, Descriptors and Characteristics follow the Comments pattern: a wrapper element
   ''' named after the property, with one named child per non-Nothing item.
   ''' </summary>
   <XmlArrayItem("Component", IsNullable:=False)> _
   Public Property Components() As ComponentType()
      Get
         Return Me.componentsField
      End Get
      Set(ByVal value As ComponentType())
         Me.componentsField = value
      End Set
   End Property

   <XmlArrayItem("Descriptor", IsNullable:=False)> _
   Public Property Descriptors() As DescriptorType()
      Get
         Return Me.descriptorsField
      End Get
      Set(ByVal value As DescriptorType())
         Me.descriptorsField = value
      End Set
   End Property

   <XmlArrayItem("Characteristic", IsNullable:=False)> _
   Public Property Characteristics() As CharacteristicType()
      Get
         Return Me.characteristicsField
      End Get
      Set(ByVal value As CharacteristicType())
         Me.characteristicsField = value
      End Set
   End Property

End Class

 
