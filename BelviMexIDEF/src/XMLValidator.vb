''' <summary>
''' The router's XML validator. The engines hold one but call none of its members.
''' </summary>
Public Class XMLValidator

End Class
