' Holds one comment entry as three plain string properties: the note text, the employee and the
' edit time. Each property only stores and returns its private field, with no validation or
' conversion, so EditTime stays text and any date parsing is left to callers.
Option Strict On
Option Explicit On
Imports System.ComponentModel
Imports BelviMex.Forms


''' <summary>
''' DebuggerStepThrough makes the debugger step over these trivial accessors instead of stopping in
''' them.
''' </summary>
<Serializable(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.Diagnostics.DebuggerStepThroughAttribute()> _
Public Class CommentType

   Private noteField As String

   Private employeeField As String

   Private editTimeField As String

   Public Property Note() As String
      Get
         Return Me.noteField
      End Get
      Set(ByVal value As String)
         Me.noteField = value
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

   Public Property EditTime() As String
      Get
         Return Me.editTimeField
      End Get
      Set(ByVal value As String)
         Me.editTimeField = value
      End Set
   End Property

End Class
