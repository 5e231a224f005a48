Option Strict On
Option Explicit On 

Namespace Security
''' <summary>
''' The file-system twin of RegistryAccessRights: each right has an allow flag and a deny flag,
''' and the effective right is true only when allow is set and deny is not.
''' </summary>
Friend Class FileSystemAccessRights
	Inherits RightsBase
	''' <summary>
	''' Allow flags start False, so a new instance grants nothing until code in the same assembly,
	''' which Friend lets set these fields, turns them on; only Read, Write and Delete are combined
	''' into a Can property below.
	''' </summary>
	Friend mboolAllowAppendData As Boolean
	Friend mboolAllowChangePermissions As Boolean
	Friend mboolAllowCreateDirectories As Boolean
	Friend mboolAllowCreateFiles As Boolean
	Friend mboolAllowDelete As Boolean
	Friend mboolAllowDeleteSubdirectoriesAndFiles As Boolean
	Friend mboolAllowExecuteFile As Boolean
	Friend mboolAllowFullControl As Boolean
	Friend mboolAllowListDirectory As Boolean
	Friend mboolAllowModify As Boolean
	Friend mboolAllowRead As Boolean
	Friend mboolAllowReadAndExecute As Boolean
	Friend mboolAllowReadAttributes As Boolean
	Friend mboolAllowReadData As Boolean
	Friend mboolAllowReadExtendedAttributes As Boolean
	Friend mboolAllowReadPermissions As Boolean
	Friend mboolAllowSynchronize As Boolean
	Friend mboolAllowTakeOwnership As Boolean
	Friend mboolAllowTraverse As Boolean
	Friend mboolAllowWrite As Boolean
	Friend mboolAllowWriteAttributes As Boolean
	Friend mboolAllowWriteData As Boolean
	Friend mboolAllowWriteExtendedAttributes As Boolean
	''' <summary>
	''' Deny flags are kept apart from the allow flags rather than cleared from them, so both can be
	''' True at once; in each Can property a set deny flag decides the result.
	''' </summary>
	Friend mboolDenyAppendData As Boolean
	Friend mboolDenyChangePermissions As Boolean
	Friend mboolDenyCreateDirectories As Boolean
	Friend mboolDenyCreateFiles As Boolean
	Friend mboolDenyDelete As Boolean
	Friend mboolDenyDeleteSubdirectoriesAndFiles As Boolean
	Friend mboolDenyExecuteFile As Boolean
	Friend mboolDenyFullControl As Boolean
	Friend mboolDenyListDirectory As Boolean
	Friend mboolDenyModify As Boolean
	Friend mboolDenyRead As Boolean
	Friend mboolDenyReadAndExecute As Boolean
	Friend mboolDenyReadAttributes As Boolean
	Friend mboolDenyReadData As Boolean
	Friend mboolDenyReadExtendedAttributes As Boolean
	Friend mboolDenyReadPermissions As Boolean
	Friend mboolDenySynchronize As Boolean
	Friend mboolDenyTakeOwnership As Boolean
	Friend mboolDenyTraverse As Boolean
	Friend mboolDenyWrite As Boolean
	Friend mboolDenyWriteAttributes As Boolean
	Friend mboolDenyWriteData As Boolean
	Friend mboolDenyWriteExtendedAttributes As Boolean

	''' <summary>
	''' Deny is tested before allow, so deny wins: allow True with deny True gives False, allow True
	''' with deny False gives True, and allow False gives False whatever deny holds.
	''' </summary>
	Public ReadOnly Property CanRead() As Boolean
		Get
			If Me.mboolDenyRead Then Return False
			If Not Me.mboolAllowRead Then Return False
			Return True
		End Get
	End Property

	''' <summary>
	''' Same rule as CanRead, using only the Write pair; the WriteData, AppendData and attribute
	''' flags play no part here.
	''' </summary>
	Public ReadOnly Property CanWrite() As Boolean
		Get
			If Me.mboolDenyWrite Then Return False
			If Not Me.mboolAllowWrite Then Return False
			Return True
		End Get
	End Property

	''' <summary>
	''' Same rule using only the Delete pair; DeleteSubdirectoriesAndFiles is not consulted.
	''' </summary>
	Public ReadOnly Property CanDelete() As Boolean
		Get
			If Me.mboolDenyDelete Then Return False
			If Not Me.mboolAllowDelete Then Return False
			Return True
		End Get
	End Property
End Class
End Namespace
