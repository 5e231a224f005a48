' Gives each derived rights instance its own AccessRightCollection through a read-only property.
Option Strict On
Option Explicit On 

Namespace Security
Friend Class RightsBase
	Dim moRights As New AccessRightCollection

	Public ReadOnly Property AllRights() As AccessRightCollection
		Get
			Return moRights
		End Get
	End Property

End Class
End Namespace
