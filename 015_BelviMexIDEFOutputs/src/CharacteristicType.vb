Option Strict On
Option Explicit On
Imports System.ComponentModel
Imports System.Xml.Serialization

''' <summary>
''' One entry of HeaderType.Characteristics, serialized as a Characteristic element: a test with its type and limits (numbers kept as text).
''' </summary>
<Serializable(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.Diagnostics.DebuggerStepThroughAttribute()> _
Public Class CharacteristicType

   ''' <summary>
   ''' Every field is Nothing until set, since none has an initializer.
   ''' </summary>
   Private indexField As String

   Private testGroupField As String

   Private testField As String

   Private testTypeField As String

   ''' <summary>
   ''' An array rather than a list, so adding a comment means assigning a new array.
   ''' </summary>
   Private commentsField As CommentType()

   Private defectGroupField As String

   Private targetField As String

   Private uSLField As String

   Private uWLField As String

   Private lSLField As String

   Private lWLField As String

   ''' <summary>
   ''' Written as an attribute of the Characteristic element, not as a child element; the XSD
   ''' integer type is held in a String, so the text goes out unchanged.
   ''' </summary>
   <XmlAttribute(DataType:="integer")> _
   Public Property Index() As String
      Get
         Return Me.indexField
      End Get
      Set(ByVal value As String)
         Me.indexField = value
      End Set
   End Property

   ''' <summary>
   ''' Properties without attributes each become a child element of the same name, and one left as
   ''' Nothing is left out of the XML.
   ''' </summary>
   Public Property TestGroup() As String
      Get
         Return Me.testGroupField
      End Get
      Set(ByVal value As String)
         Me.testGroupField = value
      End Set
   End Property

   Public Property Test() As String
      Get
         Return Me.testField
      End Get
      Set(ByVal value As String)
         Me.testField = value
      End Set
   End Property

   Public Property TestType() As String
      Get
         Return Me.testTypeField
      End Get
      Set(ByVal value As String)
         Me.testTypeField = value
      End Set
   End Property

   ''' <summary>
   ''' Serialized as a Comments element with one Comment child per entry; with IsNullable False a
   ''' Nothing entry writes no element, and a Nothing array leaves out the Comments element.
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

   Public Property DefectGroup() As String
      Get
         Return Me.defectGroupField
      End Get
      Set(ByVal value As String)
         Me.defectGroupField = value
      End Set
   End Property

   Public Property Target() As String
      Get
         Return Me.targetField
      End Get
      Set(ByVal value As String)
         Me.targetField = value
      End Set
   End Property

   ''' <summary>
   ''' The four limits are Strings, so they are written exactly as given and are not checked to be
   ''' numbers.
   ''' </summary>
   Public Property USL() As String
      Get
         Return Me.uSLField
      End Get
      Set(ByVal value As String)
         Me.uSLField = value
      End Set
   End Property

   Public Property UWL() As String
      Get
         Return Me.uWLField
      End Get
      Set(ByVal value As String)
         Me.uWLField = value
      End Set
   End Property

   Public Property LSL() As String
      Get
         Return Me.lSLField
      End Get
      Set(ByVal value As String)
         Me.lSLField = value
      End Set
   End Property

   Public Property LWL() As String
      Get
         Return Me.lWLField
      End Get
      Set(ByVal value As String)
         Me.lWLField = value
      End Set
   End Property

End Class
