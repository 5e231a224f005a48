Option Strict On
Option Explicit On

Imports System.IO
Imports System.Reflection
Imports System.Diagnostics
Imports System.Xml

Namespace Utility

Public Class AssemblyInfo

    Public Enum ErrorCodes
		None = 0
		FileNotFound = 1 << 0
		NewerFileVersionThanExpected = 1 << 1
		OlderFileVersionThanExpected = 1 << 2
		NewerAssemblyVersionThanExpected = 1 << 3
		OlderAssemblyVersionThanExpected = 1 << 4
		NewerFileDateThanExpected = 1 << 5
		OlderFileDateThanExpected = 1 << 6
		FileSizeNotExpected = 1 << 7
    End Enum

	Private mstrFullFileName As String = ""
	Private mstrFileName As String = ""
	Private mstrFileExtension As String = ""
	Private mstrFilePath As String = ""
	Private mstrFullVirtualName As String = ""
	Private mstrVirtualPath As String = ""
	Private mlngFileSize As Long = 0
	Private mdatFileDate As DateTime = DateSerial(1970, 1, 1)
	Private mstrFileVersion As String = ""
	Private mstrAssemblyVersion As String = ""

	Private mlngExpectedFileSize As Long = 0
	Private mdatExpectedFileDate As DateTime = DateSerial(1970, 1, 1)
	Private mstrExpectedFileVersion As String = ""
	Private mstrExpectedAssemblyVersion As String = ""
	Private mblnOptionalComponent As Boolean = False
	Private mblnCheckDates As Boolean
    Private meErrorCode As ErrorCodes = AssemblyInfo.ErrorCodes.None

    Public Property FullFileName() As String
        Get
            Return mstrFullFileName
        End Get

        Set(ByVal Value As String)
			mstrFullFileName = value
			ExtractPathData()
			ExtractFileInfo()
			ExtractAssemblyInfo()
		End Set
	End Property

	Public ReadOnly Property FileName() As String
		Get
			Return mstrFileName
		End Get
	End Property

	Public ReadOnly Property FileExtension() As String
		Get
			Return mstrFileExtension
		End Get
	End Property

	Public ReadOnly Property FilePath() As String
		Get
			Return mstrFilePath
		End Get
	End Property

	Public ReadOnly Property FullVirtualName() As String
		Get
			Return mstrFullVirtualName
		End Get
	End Property

	Public ReadOnly Property VirtualPath() As String
		Get
			Return mstrVirtualPath
		End Get
	End Property

	Public ReadOnly Property FileSize() As Long
		Get
			Return mlngFileSize
		End Get
	End Property

	Public ReadOnly Property FileVersion() As String
		Get
			Return mstrFileVersion
		End Get
	End Property

	Public ReadOnly Property FileDate() As DateTime
		Get
			Return mdatFileDate
		End Get
	End Property

	Public ReadOnly Property AssemblyVersion() As String
		Get
			Return mstrAssemblyVersion
		End Get
	End Property

	Public Property ExpectedFileVersion() As String
		Get
			Return mstrExpectedFileVersion
		End Get

		Set(ByVal Value As String)
			mstrExpectedFileVersion = Value
			CheckMatches()
		End Set
	End Property

	Public Property ExpectedFileDate() As DateTime
		Get
			Return mdatExpectedFileDate
		End Get

		Set(ByVal Value As DateTime)
			mdatExpectedFileDate = Value
			CheckMatches()
		End Set
	End Property

	Public Property ExpectedFileSize() As Long
		Get
			Return mlngExpectedFileSize
		End Get

		Set(ByVal Value As Long)
			mlngExpectedFileSize = Value
			CheckMatches()
		End Set
	End Property

	Public Property ExpectedAssemblyVersion() As String
		Get
			Return mstrExpectedAssemblyVersion
		End Get

		Set(ByVal Value As String)
			mstrExpectedAssemblyVersion = Value
			CheckMatches()
		End Set
	End Property

	Public ReadOnly Property ErrorCode() As ErrorCodes
	   Get
			Return meErrorCode
		End Get
	End Property

	Public Property ConstrainDates() As Boolean
		Get
			Return mblnCheckDates
		End Get

		Set(ByVal Value As Boolean)
			mblnCheckDates = Value
		End Set
	End Property

	Public Sub SetData(ByVal xmlData As String)
		Dim xmlDoc As XmlDocument
		Dim xmlCompNode As XmlNode
		Dim xmlChildNode As XmlNode, xmlFileNode As XmlNode, xmlAssyNode As XmlNode, xmlCheckNode As XmlNode
		Dim xmlFileSizeNode As XmlNode
		Dim xmlDateNode As XmlNode

		xmlDoc = New XmlDocument
		Try
			xmlDoc.LoadXml(xmlData)

			xmlCompNode = xmlDoc.SelectSingleNode("Component")
			xmlChildNode = xmlCompNode.SelectSingleNode("Path")
			xmlFileNode = xmlCompNode.SelectSingleNode("FileVersion")
			xmlFileSizeNode = xmlCompNode.SelectSingleNode("FileSize")
			xmlAssyNode = xmlCompNode.SelectSingleNode("AssemblyVersion")
			xmlDateNode = xmlCompNode.SelectSingleNode("TimeStamp")
			xmlCheckNode = xmlCompNode.SelectSingleNode("ConstrainDate")

			If xmlChildNode.InnerText.Substring(xmlChildNode _
			 .InnerText.Length - 1, 1) = "\" Then
				xmlChildNode.InnerText = xmlChildNode _
			   .InnerText.Substring(0, xmlChildNode.InnerText.Length - 1)
			End If
			FullFileName = xmlChildNode _
				 .InnerText + "\" + xmlCompNode.Attributes("Name") _
				 .Value

			If xmlCompNode.Attributes("Required").Value = "1" Then
				mblnOptionalComponent = False
			Else
				mblnOptionalComponent = True
			End If


			mstrExpectedFileVersion = xmlFileNode.InnerText
			mstrExpectedAssemblyVersion = xmlAssyNode.InnerText
			mlngExpectedFileSize = CLng(Val(xmlFileSizeNode.InnerText))
			mdatExpectedFileDate = GetDateValue(xmlDateNode.InnerText)

			If xmlCheckNode IsNot Nothing Then
				If xmlCheckNode.InnerText = "1" Then
					mblnCheckDates = True
				Else
					mblnCheckDates = False
				End If
			End If

			CheckMatches()
		Catch objError As Exception
			Throw
		End Try

		xmlDoc = Nothing
	End Sub

	Public Function GetData() As String
		Dim xmlDoc As XmlDocument
		Dim xmlCompNode As XmlNode, xmlChildNode As XmlNode, xmlFileNode As XmlNode, xmlAssyNode As XmlNode
		Dim xmlFileSizeNode As XmlNode
		Dim xmlDateNode As XmlNode, xmlCheckNode As XmlNode
		Dim xmlAttrib As XmlAttribute

		xmlDoc = New XmlDocument
		xmlCompNode = xmlDoc.CreateElement("Component")
		xmlChildNode = xmlDoc.CreateElement("Path")
		xmlFileNode = xmlDoc.CreateElement("FileVersion")
		xmlAssyNode = xmlDoc.CreateElement("AssemblyVersion")
		xmlFileSizeNode = xmlDoc.CreateElement("FileSize")
		xmlDateNode = xmlDoc.CreateElement("TimeStamp")
		xmlCheckNode = xmlDoc.CreateElement("ConstrainDate")
		xmlCompNode.AppendChild(xmlChildNode)
		xmlCompNode.AppendChild(xmlFileNode)
		xmlCompNode.AppendChild(xmlAssyNode)
		xmlCompNode.AppendChild(xmlFileSizeNode)
		xmlCompNode.AppendChild(xmlDateNode)
		xmlCompNode.AppendChild(xmlCheckNode)
		xmlAttrib = xmlDoc.CreateAttribute("Required")

		If mblnOptionalComponent Then
			xmlAttrib.Value = "0"
		Else
			xmlAttrib.Value = "1"
		End If
		xmlCompNode.Attributes.Append(xmlAttrib)
		xmlAttrib = xmlDoc.CreateAttribute("Name")
		xmlAttrib.Value = FileName + "." + FileExtension
		xmlCompNode.Attributes.Append(xmlAttrib)
		xmlChildNode.InnerText = VirtualPath
		xmlFileNode.InnerText = FileVersion
		xmlAssyNode.InnerText = AssemblyVersion
		xmlFileSizeNode.InnerText = FileSize.ToString()
		xmlDateNode.InnerText = GetDateString(FileDate)

		If mblnCheckDates Then
			xmlCheckNode.InnerText = "1"
		Else
			xmlCheckNode.InnerText = "0"
		End If

		xmlDoc = Nothing
		Return xmlCompNode.OuterXml()
	End Function

	Public Function GetDateString(ByVal DateValue As DateTime) As String
		Dim intYear As Integer, intMonth As Integer, intDay As Integer
		Dim intHour As Integer, intMinute As Integer, intSecond As Integer
		Dim parrStr(10) As String

		intYear = DateValue.Year
		intMonth = DateValue.Month
		intDay = DateValue.Day
		intHour = DateValue.Hour
		intMinute = DateValue.Minute
		intSecond = DateValue.Second
		parrStr(0) = intYear.ToString("0000")
		parrStr(1) = "-"
		parrStr(2) = intMonth.ToString("00")
		parrStr(3) = "-"
		parrStr(4) = intDay.ToString("00")
		parrStr(5) = "T"
		parrStr(6) = intHour.ToString("00")
		parrStr(7) = ":"
		parrStr(8) = intMinute.ToString("00")
		parrStr(9) = ":"
		parrStr(10) = intSecond.ToString("00")

		Return Join(parrStr, "")
	End Function

	Public Function GetDateValue(ByVal DateValue As String) As DateTime
		Dim datNewDate As DateTime

		Try
			datNewDate = CDate(DateValue)
		Catch objError As Exception
			datNewDate = DateSerial(1970, 1, 1)
		End Try

		Return datNewDate
	End Function

	Private Sub ExtractPathData()
		Dim intCounter As Integer
		Dim parrStr() As String

		mstrFilePath = ""
		parrStr = Split(mstrFullFileName, "\", -1, CompareMethod.Binary)
		For intCounter = 0 To parrStr.Length - 2
			If mstrFilePath <> "" Then mstrFilePath &= "\"
			mstrFilePath &= parrStr(intCounter)
		Next

		mstrFileName = ""
		parrStr = Split(parrStr(parrStr.Length - 1), ".", -1, CompareMethod.Binary)
		For intCounter = 0 To parrStr.Length - 2
			If mstrFileName <> "" Then mstrFileName &= "."
			mstrFileName &= parrStr(intCounter)
		Next
		mstrFileExtension = parrStr(parrStr.Length - 1)

		mstrFullFileName = ConvertToLocalPath(mstrFullFileName)
		mstrFullVirtualName = ConvertToVirtualPath(mstrFullFileName)
		mstrFilePath = ConvertToLocalPath(mstrFilePath)

		mstrVirtualPath = ""
		parrStr = Split(mstrFullVirtualName, "\", -1, CompareMethod.Binary)
		For intCounter = 0 To parrStr.Length - 2
			If mstrVirtualPath <> "" Then mstrVirtualPath &= "\"
			mstrVirtualPath &= parrStr(intCounter)
		Next
	End Sub

	Private Function ConvertToLocalPath(ByVal PathInfo As String) As String
		Dim strLocal As String = ""
		Dim strWinDir As String, strSysDir As String, strComFiles As String
		Dim strGACPath As String, strAppPath As String, strProgFiles As String
		Dim strSharedFiles As String

		strWinDir = Environment.GetEnvironmentVariable("SystemRoot")
		strSysDir = Environment.SystemDirectory
		strComFiles = Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)
		strGACPath = strWinDir + "\Assembly"
		strAppPath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) + "\BelviMex International"
		strProgFiles = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
		strSharedFiles = ""

		FileUtilities.GetSpecialDirectory(FileUtilities.SpecialDirectoryConstant.sdc_BelviMex, strSharedFiles)
		strLocal = PathInfo.ToUpper
		strLocal = strLocal.Replace("$WINDOWS", strWinDir.ToUpper)
		strLocal = strLocal.Replace("$SYSTEM", strSysDir.ToUpper)
		strLocal = strLocal.Replace("$COMMON", strComFiles.ToUpper)
		strLocal = strLocal.Replace("$SHARED", strSharedFiles.ToUpper)
		strLocal = strLocal.Replace("$GAC", strGACPath.ToUpper)
		strLocal = strLocal.Replace("$PROGRAMFILES", strProgFiles.ToUpper)
		strLocal = strLocal.Replace("$APPLICATION", strAppPath.ToUpper)
		Return strLocal
	End Function

	Private Function ConvertToVirtualPath(ByVal PathInfo As String) As String
		Dim strLocal As String = ""
		Dim strWinDir As String, strSysDir As String, strComFiles As String
		Dim strGACPath As String, strAppPath As String, strProgFiles As String
		Dim strSharedFiles As String

		strWinDir = Environment.GetEnvironmentVariable("SystemRoot")
		strSysDir = Environment.SystemDirectory
		strComFiles = Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)
		strGACPath = strWinDir + "\Assembly"
		strAppPath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) + "\BelviMex International"
		strProgFiles = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
		strSharedFiles = ""

		FileUtilities.GetSpecialDirectory(FileUtilities.SpecialDirectoryConstant.sdc_BelviMex, strSharedFiles)
		strLocal = PathInfo.ToUpper
		strLocal = strLocal.Replace(strWinDir.ToUpper, "$WINDOWS")
		strLocal = strLocal.Replace(strSysDir.ToUpper, "$SYSTEM")
		strLocal = strLocal.Replace(strComFiles.ToUpper, "$COMMON")
		strLocal = strLocal.Replace(strSharedFiles.ToUpper, "$SHARED")
		strLocal = strLocal.Replace(strGACPath.ToUpper, "$GAC")
		strLocal = strLocal.Replace(strProgFiles.ToUpper, "$PROGRAMFILES")
		strLocal = strLocal.Replace(strAppPath.ToUpper, "$APPLICATION")
		Return strLocal
	End Function

	Private Sub ExtractFileInfo()
		Dim verInfo As FileVersionInfo, objFile As FileInfo

		If File.Exists(mstrFullFileName) Then
			verInfo = FileVersionInfo.GetVersionInfo(mstrFullFileName)
			objFile = New FileInfo(mstrFullFileName)

			mlngFileSize = objFile.Length
			mstrFileVersion = verInfo.FileVersion
			mdatFileDate = objFile.LastWriteTime
		Else
			mlngFileSize = 0
			mstrFileVersion = ""
			mdatFileDate = DateSerial(1970, 1, 1)
		End If
	End Sub

	Private Sub ExtractAssemblyInfo()
		Dim aTemp As [Assembly]

		Try
			mstrAssemblyVersion = AssemblyName.GetAssemblyName(mstrFullFileName).Version.ToString()
			aTemp = Nothing
		Catch objError As Exception
			mstrAssemblyVersion = ""
		End Try
	End Sub

	Private Sub CheckMatches()
		Dim parrExpected() As String, parrActual() As String
		Dim parrExpectedAssy() As String, parrActualAssy() As String
		Dim strSplitDateExp As String, strSplitDateAct As String

		meErrorCode = ErrorCodes.None
		If Not File.Exists(mstrFullFileName) Then
			If Not mblnOptionalComponent Then meErrorCode = meErrorCode Or ErrorCodes.FileNotFound
			Return
		End If

		parrExpected = Split(mstrExpectedFileVersion, ".", -1, CompareMethod.Binary)
		parrActual = Split(mstrFileVersion, ".", -1, CompareMethod.Binary)
		If UBound(parrExpected) = 0 Then _
		   parrExpected = Split(mstrExpectedFileVersion, ",", -1, CompareMethod.Binary)
		If UBound(parrActual) = 0 Then _
		   parrActual = Split(mstrFileVersion, ",", -1, CompareMethod.Binary)
		ReDim Preserve parrExpected(3)
		ReDim Preserve parrActual(3)
		If Val(parrExpected(0)) <> Val(parrActual(0)) Then
			If Val(parrExpected(0)) < Val(parrActual(0)) Then _
			   meErrorCode = meErrorCode Or ErrorCodes.NewerFileVersionThanExpected Else _
			   meErrorCode = meErrorCode Or ErrorCodes.OlderFileVersionThanExpected
		ElseIf Val(parrExpected(1)) <> Val(parrActual(1)) Then
			If Val(parrExpected(1)) < Val(parrActual(1)) Then _
			   meErrorCode = meErrorCode Or ErrorCodes.NewerFileVersionThanExpected Else _
			   meErrorCode = meErrorCode Or ErrorCodes.OlderFileVersionThanExpected
		ElseIf Val(parrExpected(2)) <> Val(parrActual(2)) Then
			If Val(parrExpected(2)) < Val(parrActual(2)) Then _
			   meErrorCode = meErrorCode Or ErrorCodes.NewerFileVersionThanExpected Else _
			   meErrorCode = meErrorCode Or ErrorCodes.OlderFileVersionThanExpected
		ElseIf Val(parrExpected(3)) <> Val(parrActual(3)) Then
			If Val(parrExpected(3)) < Val(parrActual(3)) Then _
			   meErrorCode = meErrorCode Or ErrorCodes.NewerFileVersionThanExpected Else _
			   meErrorCode = meErrorCode Or ErrorCodes.OlderFileVersionThanExpected
		End If

		parrExpectedAssy = Split(mstrExpectedAssemblyVersion, ".", -1, CompareMethod.Binary)
		parrActualAssy = Split(mstrAssemblyVersion, ".", -1, CompareMethod.Binary)
		If UBound(parrExpectedAssy) = 0 Then _
		   parrExpectedAssy = Split(mstrExpectedAssemblyVersion, ",", -1, CompareMethod.Binary)
		If UBound(parrActualAssy) = 0 Then _
		   parrActualAssy = Split(mstrAssemblyVersion, ",", -1, CompareMethod.Binary)
		ReDim Preserve parrExpectedAssy(3)
		ReDim Preserve parrActualAssy(3)
		If Val(parrExpectedAssy(0)) <> Val(parrActualAssy(0)) Then
			If Val(parrExpectedAssy(0)) < Val(parrActualAssy(0)) Then _
			   meErrorCode = meErrorCode Or ErrorCodes.NewerAssemblyVersionThanExpected Else _
			   meErrorCode = meErrorCode Or ErrorCodes.OlderAssemblyVersionThanExpected
		ElseIf Val(parrExpectedAssy(1)) <> Val(parrActualAssy(1)) Then
			If Val(parrExpectedAssy(1)) < Val(parrActualAssy(1)) Then _
			   meErrorCode = meErrorCode Or ErrorCodes.NewerAssemblyVersionThanExpected Else _
			   meErrorCode = meErrorCode Or ErrorCodes.OlderAssemblyVersionThanExpected
		ElseIf Val(parrExpectedAssy(2)) <> Val(parrActualAssy(2)) Then
			If Val(parrExpectedAssy(2)) < Val(parrActualAssy(2)) Then _
			   meErrorCode = meErrorCode Or ErrorCodes.NewerAssemblyVersionThanExpected Else _
			   meErrorCode = meErrorCode Or ErrorCodes.OlderAssemblyVersionThanExpected
		ElseIf Val(parrExpectedAssy(3)) <> Val(parrActualAssy(3)) Then
			If Val(parrExpectedAssy(3)) < Val(parrActualAssy(3)) Then _
			   meErrorCode = meErrorCode Or ErrorCodes.NewerAssemblyVersionThanExpected Else _
			   meErrorCode = meErrorCode Or ErrorCodes.OlderAssemblyVersionThanExpected
		End If

		If mlngExpectedFileSize <> mlngFileSize Then _
		   meErrorCode = meErrorCode Or ErrorCodes.FileSizeNotExpected

		If Not mblnCheckDates Then Return
		strSplitDateExp = GetDateString(mdatExpectedFileDate)
		strSplitDateAct = GetDateString(mdatFileDate)
		If GetDateValue(strSplitDateExp) < GetDateValue(strSplitDateAct) Then _
		   meErrorCode = meErrorCode Or ErrorCodes.NewerFileDateThanExpected
		If GetDateValue(strSplitDateExp) > GetDateValue(strSplitDateAct) Then _
		   meErrorCode = meErrorCode Or ErrorCodes.OlderFileDateThanExpected
	End Sub
End Class

Module modAssemblyInfo
	Friend Function GetFileDate(ByVal Assy As [Assembly]) As String
		Dim strLoc As String
		Dim objError As Exception

		Try
			strLoc = Assy.Location
			Return File.GetCreationTime(strLoc).ToString()
		Catch objError
			Return ""
		End Try
	End Function

	Friend Function GetName(ByVal Assy As [Assembly]) As String
		Dim strTemp As String
		Dim parrStr() As String

		strTemp = Assy.FullName
		parrStr = Split(Assy.FullName, ",", -1, CompareMethod.Binary)

		Return parrStr(0)
	End Function

	Friend Function GetFileVersion(ByVal Assy As [Assembly]) As String
		Dim objAttr As System.Attribute
		Dim objVer As AssemblyFileVersionAttribute

		objAttr = System.Attribute.GetCustomAttribute(Assy, GetType(AssemblyFileVersionAttribute))
		objVer = CType(objAttr, AssemblyFileVersionAttribute)
		If objVer Is Nothing Then Return ""
		Return objVer.Version.ToString()
	End Function

	Friend Function GetAssemblyVersion(ByVal Assy As [Assembly]) As String
		Dim strVGRaw() As String, strVG() As String, strTemp As String

		strTemp = Assy.FullName
		strVGRaw = Split(Assy.FullName, "=", -1, CompareMethod.Binary)
		strVG = Split(strVGRaw(1), ",", -1, CompareMethod.Binary)

		Return strVG(0)
	End Function

	Friend Function GetCompanyName(ByVal Assy As [Assembly]) As String
		Dim objAttr As System.Attribute
		Dim objVer As AssemblyCompanyAttribute
		objAttr = Attribute.GetCustomAttribute(Assy, GetType(AssemblyCompanyAttribute))
		objVer = CType(objAttr, AssemblyCompanyAttribute)
		If objVer Is Nothing Then Return ""
		Return objVer.Company.ToString()
	End Function
End Module
End Namespace
