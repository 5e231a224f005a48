' Reports effective registry key rights from paired allow and deny flags, which code elsewhere in
' the assembly fills in through the Friend fields. Each Can property combines one allow flag with
' its matching deny flag. ToString gathers every granted right into one comma-separated summary.
' The rights collection inherited from RightsBase is not used by any code in this class.
Option Strict On
Option Explicit On 

Imports System.Text
Namespace Security
Friend Class RegistryAccessRights
	Inherits RightsBase
	''' <summary>
	''' Allow flags, one per right. A right counts as granted only when its allow flag is True and
	''' its deny flag is False.
	''' </summary>
	Friend mboolAllowChangePermissions As Boolean
	Friend mboolAllowDelete As Boolean
	Friend mboolAllowFullControl As Boolean
	Friend mboolAllowReadKey As Boolean
	Friend mboolAllowCreateSubKey As Boolean
	Friend mboolAllowEnumerateSubKeys As Boolean
	Friend mboolAllowQueryValues As Boolean
	Friend mboolAllowReadPermissions As Boolean
	Friend mboolAllowSetValue As Boolean
	Friend mboolAllowTakeOwnership As Boolean
	Friend mboolAllowWriteKey As Boolean
	''' <summary>
	''' Deny flags pair one for one with the allow flags and override them, so a True deny wins even
	''' when the allow flag is also True.
	''' </summary>
	Friend mboolDenyChangePermissions As Boolean
	Friend mboolDenyDelete As Boolean
	Friend mboolDenyFullControl As Boolean
	Friend mboolDenyReadKey As Boolean
	Friend mboolDenyCreateSubKey As Boolean
	Friend mboolDenyEnumerateSubKeys As Boolean
	Friend mboolDenyQueryValues As Boolean
	Friend mboolDenyReadPermissions As Boolean
	Friend mboolDenySetValue As Boolean
	Friend mboolDenyTakeOwnership As Boolean
	Friend mboolDenyWriteKey As Boolean

	''' <summary>
	''' Deny is checked before allow. When both flags are False the result is False, so an unset
	''' right reads as not granted. Every Can property below applies this same rule to its own pair.
	''' </summary>
	Public ReadOnly Property CanChangePermissions() As Boolean
		Get
			If Me.mboolDenyChangePermissions Then Return False
			If Not Me.mboolAllowChangePermissions Then Return False
			Return True
		End Get
	End Property

	Public ReadOnly Property CanDelete() As Boolean
		Get
			If Me.mboolDenyDelete Then Return False
			If Not Me.mboolAllowDelete Then Return False
			Return True
		End Get
	End Property

	''' <summary>
	''' Reads only its own pair of flags and does not make the other Can properties return True.
	''' </summary>
	Public ReadOnly Property CanFullControl() As Boolean
		Get
			If Me.mboolDenyFullControl Then Return False
			If Not Me.mboolAllowFullControl Then Return False
			Return True
		End Get
	End Property

	Public ReadOnly Property CanReadKey() As Boolean
		Get
			If Me.mboolDenyReadKey Then Return False
			If Not Me.mboolAllowReadKey Then Return False
			Return True
		End Get
	End Property

	Public ReadOnly Property CanCreateSubKey() As Boolean
		Get
			If Me.mboolDenyCreateSubKey Then Return False
			If Not Me.mboolAllowCreateSubKey Then Return False
			Return True
		End Get
	End Property

	Public ReadOnly Property CanEnumerateSubKeys() As Boolean
		Get
			If Me.mboolDenyEnumerateSubKeys Then Return False
			If Not Me.mboolAllowEnumerateSubKeys Then Return False
			Return True
		End Get
	End Property

	Public ReadOnly Property CanQueryValues() As Boolean
		Get
			If Me.mboolDenyQueryValues Then Return False
			If Not Me.mboolAllowQueryValues Then Return False
			Return True
		End Get
	End Property

	Public ReadOnly Property CanReadPermissions() As Boolean
		Get
			If Me.mboolDenyReadPermissions Then Return False
			If Not Me.mboolAllowReadPermissions Then Return False
			Return True
		End Get
	End Property

	Public ReadOnly Property CanSetValue() As Boolean
		Get
			If Me.mboolDenySetValue Then Return False
			If Not Me.mboolAllowSetValue Then Return False
			Return True
		End Get
	End Property

	Public ReadOnly Property CanTakeOwnership() As Boolean
		Get
			If Me.mboolDenyTakeOwnership Then Return False
			If Not Me.mboolAllowTakeOwnership Then Return False
			Return True
		End Get
	End Property

	Public ReadOnly Property CanWriteKey() As Boolean
		Get
			If Me.mboolDenyWriteKey Then Return False
			If Not Me.mboolAllowWriteKey Then Return False
			Return True
		End Get
	End Property

	Public Overrides Function ToString() As String
		Dim sb As New StringBuilder
		Dim Temp As String

		' Names are appended in this fixed order, each followed by ", ".
		If Me.CanFullControl Then sb.Append("CanFullControl, ")
		If Me.CanQueryValues Then sb.Append("CanQueryValues, ")
		If Me.CanSetValue Then sb.Append("CanSetValue, ")
		If Me.CanCreateSubKey Then sb.Append("CanCreateSubKey, ")
		If Me.CanEnumerateSubKeys Then sb.Append("CanEnumerateSubKeys, ")
		If Me.CanDelete Then sb.Append("CanDelete, ")
		If Me.CanChangePermissions Then sb.Append("CanChangePermissions, ")
		If Me.CanTakeOwnership Then sb.Append("CanTakeOwnership, ")
		If Me.CanReadPermissions Then sb.Append("CanReadPermissions, ")
		If Me.CanReadKey Then sb.Append("CanReadKey, ")
		If Me.CanWriteKey Then sb.Append("CanWriteKey, ")

		Temp = ""
		If sb.Length > 0 Then
			' Drops the trailing ", " left by the last append. With only CanReadKey and
			' CanWriteKey granted, the builder holds 25 characters and returns the first 23,
			' "CanReadKey, CanWriteKey".
			Return sb.ToString(0, sb.Length - 2)
		End If
		' When no right is granted, this returns "None" instead of an empty string.
		Return "None"


	End Function
End Class
End Namespace
