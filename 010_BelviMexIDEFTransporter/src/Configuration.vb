' Holds one named transfer configuration, either an IDEF file or a text file type, and loads and
' saves its settings through IniFile under the HKEY_LOCAL_MACHINE hive at the key from Key(). The
' constructor loads the stored settings at once, so the given type is only a fallback when none is
' stored. Folder and extension lists are read and written only for TextFile configurations. The
' validation helpers check an address, extension list, folder or file name before use. The error
' and document counters live in memory only, since SetProperties never writes them.
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.Strings

Imports BelviMex.Utility.INI

Public Enum ConfigurationType
	IDEFFile
	TextFile
End Enum

Public Class Configuration

#Region "Private Member Variables"

	Private menumType As ConfigurationType = ConfigurationType.IDEFFile
	Private mstrName As String
	Private mstrAddress As String = ""
	Private mstrFolder As String = ""
	''' <summary>
	''' Checked after the supported list in ValidateTextFile, so an extension in both lists is
	''' refused.
	''' </summary>
	Private mstrProtectedExtensions As String = "com,exe,bat,cmd,vbs,vbe,jw,wsf,wsh,dll,sys,lnk"
	Private mstrSupportedExtensions As String = "txt,dat,csv"
	Private mintTotalErrors As Integer = 0
	Private mintDocumentsProcessed As Integer = 0

#End Region

#Region "Constructors/Destructors"

	''' <summary>
	''' Type must be assigned before GetProperties, because GetProperties uses it as the default
	''' when no Type value is stored.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal Type As ConfigurationType)
		MyBase.New()

		mstrName = Name
		menumType = Type

		GetProperties()
	End Sub

#End Region

#Region "Public Properties"

	Public ReadOnly Property Name As String
		Get
			Return mstrName
		End Get
	End Property

	Public ReadOnly Property Type As ConfigurationType
		Get
			Return menumType
		End Get
	End Property

	Public Property Address As String
		Get
			Return mstrAddress
		End Get
		Set(value As String)
			mstrAddress = value
		End Set
	End Property

	Public Property Folder As String
		Get
			Return mstrFolder
		End Get
		Set(value As String)
			mstrFolder = value
		End Set
	End Property

	Public Property SupportedExtensions As String
		Get
			Return mstrSupportedExtensions
		End Get
		Set(value As String)
			mstrSupportedExtensions = value
		End Set
	End Property

	Public Property TotalErrors As Integer
		Get
			Return mintTotalErrors
		End Get
		Set(value As Integer)
			mintTotalErrors = value
		End Set
	End Property

	Public Property DocumentsProcessed As Integer
		Get
			Return mintDocumentsProcessed
		End Get
		Set(value As Integer)
			mintDocumentsProcessed = value
		End Set
	End Property

#End Region

#Region "Public Methods"

	Public Function Key() As String
		Return My.Resources.ConfigurationPath + "\" + mstrName
	End Function

	''' <summary>
	''' Type is read first because it decides whether the text-file settings are read. Any failure
	''' is swallowed, so fields keep their defaults or whatever was read before the error.
	''' </summary>
	Public Sub GetProperties()
		Try
			menumType = IniFile.GetValue(Of ConfigurationType)(HiveConstants.HKEY_LOCAL_MACHINE, Key(), "Type", menumType)
			mstrAddress = IniFile.GetValue(Of String)(HiveConstants.HKEY_LOCAL_MACHINE, Key(), "Address", "")
			If (menumType = ConfigurationType.TextFile) Then
				mstrFolder = IniFile.GetValue(Of String)(HiveConstants.HKEY_LOCAL_MACHINE, Key(), "Folder", "")
				mstrProtectedExtensions = IniFile.GetValue(Of String)(HiveConstants.HKEY_LOCAL_MACHINE, Key(), "ProtectedExtensions", mstrProtectedExtensions)
				mstrSupportedExtensions = IniFile.GetValue(Of String)(HiveConstants.HKEY_LOCAL_MACHINE, Key(), "SupportedExtensions", mstrSupportedExtensions)
			End If
		Catch ex As System.Exception

		End Try
	End Sub

	Public Sub DeleteProperties()
		Try
			IniFile.DeleteKey(HiveConstants.HKEY_LOCAL_MACHINE, Key())
		Catch ex As System.Exception

		End Try
	End Sub

	''' <summary>
	''' Unlike GetProperties and DeleteProperties, this rethrows, so callers learn when a save
	''' fails.
	''' </summary>
	Public Sub SetProperties()
		Try
			IniFile.SetValue(Of ConfigurationType)(HiveConstants.HKEY_LOCAL_MACHINE, Key(), "Type", menumType)
			IniFile.SetValue(Of String)(HiveConstants.HKEY_LOCAL_MACHINE, Key(), "Address", mstrAddress)
			If (menumType = ConfigurationType.TextFile) Then
				IniFile.SetValue(Of String)(HiveConstants.HKEY_LOCAL_MACHINE, Key(), "Folder", mstrFolder)
				IniFile.SetValue(Of String)(HiveConstants.HKEY_LOCAL_MACHINE, Key(), "ProtectedExtensions", mstrProtectedExtensions)
				IniFile.SetValue(Of String)(HiveConstants.HKEY_LOCAL_MACHINE, Key(), "SupportedExtensions", mstrSupportedExtensions)
			End If
		Catch ex As System.Exception
			Throw
		End Try
	End Sub

	Public Function ValidateTextFile(ByVal File As String) As Boolean
		Dim info As System.IO.FileInfo = FileSystem.GetFileInfo(FileSystem.CombinePath(mstrFolder, File))
		' Mid drops the leading dot, so "report.CSV" gives "CSV", which then matches "csv" because
		' the comparisons ignore case.
		Dim extension As String = Mid(info.Extension, 2)
		Dim extensions() As String
		Dim supported As Boolean

		'  Is the extension supported?
		If mstrSupportedExtensions.Length = 0 Then Return False
		supported = False
		' Split does not trim, so with "txt, dat" the entry is " dat" and "dat" files are refused.
		extensions = Split(mstrSupportedExtensions, ",")
		For Each ext As String In extensions
			If (StrComp(extension, ext, CompareMethod.Text) = 0) Then
				supported = True
				Exit For
			End If
		Next
		' A file must be in the supported list and also absent from the protected list to pass.
		If supported = False Then
			Return False
		End If

		' Is the extension in the protected extensions list?
		If mstrProtectedExtensions.Length > 0 Then
			extensions = Split(mstrProtectedExtensions, ",")
			For Each ext As String In extensions
				If (StrComp(extension, ext, CompareMethod.Text) = 0) Then
					Return False
				End If
			Next
			Return True
		Else
			Return True
		End If
	End Function

	Public Function ValidateAddress() As Boolean
		Return ValidateAddress(mstrAddress)
	End Function

	Public Function ValidateAddress(ByVal Address As String) As Boolean
		Return Trim(Address).Length > Len("http://abc")
	End Function

	Public Function ValidateSupportedExtensions() As Boolean
		Return ValidateSupportedExtensions(mstrSupportedExtensions)
	End Function

	Public Function ValidateSupportedExtensions(ByVal Extensions As String) As Boolean
		' Only checks that the text is longer than one character, so "x" fails and "ab" passes.
		Return Extensions.Length > 1
	End Function

	Public Function ValidateFolder() As Boolean
		Return ValidateFolder(mstrFolder)
	End Function

	''' <summary>
	''' Any exception, such as one raised for a malformed path, is reported as a missing folder.
	''' </summary>
	Public Function ValidateFolder(ByVal Folder As String) As Boolean
		Try
			Dim info As System.IO.DirectoryInfo = FileSystem.GetDirectoryInfo(Folder)
			Return info.Exists
		Catch ex As System.Exception
			Return False
		End Try
	End Function

#End Region

End Class
