' Keeps the settings for one prompt dialog and stores them as XML, with one file per application
' id. The file holds a Settings root with one Configuration element per configuration name. Load
' and the constructors read the matching Configuration element and pass it to SetData, which
' copies its values into the private fields. Save builds a fresh element with GetData and puts it
' in place of the stored one, while SavePositions updates only the remembered position and size.
' All three file operations hold the same named mutex, and SettingsFile picks the folder from the
' configuration name.
Imports sx = System.Xml
Imports synch = System.Threading
Imports BelviMex.Utility
Imports BelviMex.Utility.FileUtilities
Imports BelviMex.Globalization.Conversion.Booleans

''' <summary>
''' An instance is bound to one application id and one configuration name, and both choose which
''' file and which Configuration element the load and save methods use.
''' </summary>
Public Class PrompterConfiguration

    ''' <summary>
    ''' This placeholder is replaced in both constructors before any file access, so it never takes
    ''' part in building a file path there.
    ''' </summary>
    Private mstrApplicationId As String = "<Undefined>"
    Private mstrConfigurationName As String = ""

    Private mblnRequireEntry As Boolean
    Private mblnKeepOnTop As Boolean
    Private mblnRememberLast As Boolean
    Private mblnAutoSizeDialog As Boolean
    Private mblnAsynchronous As Boolean
    Private mblnSingleton As Boolean
    Private mblnLockAnchors As Boolean
    Private mblnLockSize As Boolean
    Private mblnLockTextOnDbLookup As Boolean
    Private mblnOversizedText As Boolean
    ''' <summary>
    ''' Holds a combination of alignment bits, built with Or and tested with And by the Alignment*
    ''' properties, GetData and SetData.
    ''' </summary>
    Private meAlignment As Prompter.Alignments
    ''' <summary>
    ''' These four values are persisted under the Remembered element and are reset to 0, 0, 330 and
    ''' 330 by ResetDefaults.
    ''' </summary>
    Private mintPriorLeft As Integer
    Private mintPriorTop As Integer
    Private mintPriorWidth As Integer
    Private mintPriorHeight As Integer
    ''' <summary>
    ''' Point size used together with the UseCustomFont flag; both are stored in a single
    ''' CustomFontSize element, the flag as its Use attribute and the size as its text.
    ''' </summary>
    Private mintOversizedFontSize As Integer
    Private mblnRestoreLastPosition As Boolean
    Private mblnRestoreLastSize As Boolean
    Private mblnPreferencesPerUser As Boolean ' Store position information per user
    Private mblnShowInformational As Boolean
    ''' <summary>
    ''' ResetDefaults does not touch this flag, so it survives every reset. SetData reads it from
    ''' the file only when Reload is False. While it is True, SetData skips every behavior, position
    ''' and size element.
    ''' </summary>
    Private mblnUseDefaults As Boolean
    Private mblnPromptInTray As Boolean

    ''' <summary>
    ''' Starts from the hard-coded defaults and then applies the stored "Default" configuration, if
    ''' there is one.
    ''' </summary>
    Public Sub New(ByVal ApplicationId As String)
        mstrApplicationId = ApplicationId
        ResetDefaults()
        mstrConfigurationName = "Default"
        Load()
    End Sub
    ''' <summary>
    ''' Layers two stored configurations. The "Default" configuration is applied first, then the
    ''' named one is applied on top of it. A named element that lacks some setting keeps the value
    ''' from "Default". For example, suppose "Default" stores KeepOnTop True and the named
    ''' configuration stores UseDefaults True. The second SetData then skips the behavior section,
    ''' so KeepOnTop stays True.
    ''' </summary>
    Public Sub New(ByVal ApplicationId As String, ByVal ConfigurationName As String)
        mstrApplicationId = ApplicationId
        ResetDefaults()

        mstrConfigurationName = "Default"
        Load()

        ' The name must change before the second Load, because SettingsFile and the element search
        ' both read mstrConfigurationName.
        mstrConfigurationName = ConfigurationName
        Load()

    End Sub

    Property ApplicationId() As String
        Get
            Return mstrApplicationId
        End Get
        Set(ByVal strValue As String)
            ' The comparison ignores case, so a value that differs only in case changes nothing
            ' and any unsaved edits stay in memory. A real change discards them and loads only the
            ' current configuration name from the new application's file, without the "Default"
            ' layering the constructors do.
            If (StrComp(strValue, mstrApplicationId, CompareMethod.Text) = 0) Then Exit Property
            mstrApplicationId = strValue
            ResetDefaults()
            Load()
        End Set
    End Property
    Property ConfigurationName() As String
        Get
            Return mstrConfigurationName
        End Get
        Set(ByVal Value As String)
            ' Renaming discards the current in-memory values and reloads. The folder can change
            ' too, because SettingsFile treats the name "Default" differently from any other name.
            If (StrComp(Value, mstrConfigurationName, CompareMethod.Text) = 0) Then Exit Property
            mstrConfigurationName = Value
            ResetDefaults()
            Load()
        End Set
    End Property

    ''' <summary>
    ''' Restores every persisted setting except UseDefaults to its built-in value. Load only
    ''' overwrites values whose elements are present, so the constructors and setters call this
    ''' first to stop values left over from the previous configuration from leaking in.
    ''' </summary>
    Public Sub ResetDefaults()
        mblnPreferencesPerUser = True
        mblnShowInformational = True
        mblnRequireEntry = True
        mblnKeepOnTop = False
        mblnRememberLast = True
        mblnLockTextOnDbLookup = True
        mblnAsynchronous = True
        mblnSingleton = False
        mblnLockAnchors = False
        mblnRestoreLastPosition = True
        meAlignment = Prompter.Alignments.None
        mblnLockSize = False
        mblnAutoSizeDialog = True
        mblnOversizedText = True
        mblnRestoreLastSize = True
        mintOversizedFontSize = 18
        mintPriorLeft = 0
        mintPriorTop = 0
        mintPriorWidth = 330
        mintPriorHeight = 330
        mblnPromptInTray = True
    End Sub

    Public Property EntryRequired() As Boolean
        Get
            Return mblnRequireEntry
        End Get
        Set(ByVal blnValue As Boolean)
            mblnRequireEntry = blnValue
        End Set
    End Property
    Public Property KeepOnTop() As Boolean
        Get
            Return mblnKeepOnTop
        End Get
        Set(ByVal blnValue As Boolean)
            mblnKeepOnTop = blnValue
        End Set
    End Property
    Public Property UseLastEntryAsDefault() As Boolean
        Get
            Return mblnRememberLast
        End Get
        Set(ByVal blnValue As Boolean)
            mblnRememberLast = blnValue
        End Set
    End Property
    Public Property AutoSizeDialog() As Boolean
        Get
            Return mblnAutoSizeDialog
        End Get
        Set(ByVal blnValue As Boolean)
            mblnAutoSizeDialog = blnValue
        End Set
    End Property
    Public Property Asynchronous() As Boolean
        Get
            Return mblnAsynchronous
        End Get
        Set(ByVal blnValue As Boolean)
            mblnAsynchronous = blnValue
        End Set
    End Property
    Public Property Singleton() As Boolean
        Get
            Return mblnSingleton
        End Get
        Set(ByVal blnValue As Boolean)
            mblnSingleton = blnValue
        End Set
    End Property
    Public Property LockDialogAnchors() As Boolean
        Get
            Return mblnLockAnchors
        End Get
        Set(ByVal blnValue As Boolean)
            mblnLockAnchors = blnValue
        End Set
    End Property
    Public Property LockDialogSize() As Boolean
        Get
            Return mblnLockSize
        End Get
        Set(ByVal blnValue As Boolean)
            mblnLockSize = blnValue
        End Set
    End Property
    Public Property LockTextOnDbLookup() As Boolean
        Get
            Return mblnLockTextOnDbLookup
        End Get
        Set(ByVal blnValue As Boolean)
            mblnLockTextOnDbLookup = blnValue
        End Set
    End Property
    Public Property UseCustomFont() As Boolean
        Get
            Return mblnOversizedText
        End Get
        Set(ByVal blnValue As Boolean)
            mblnOversizedText = blnValue
        End Set
    End Property
    Public Property ShowInformational() As Boolean
        Get
            Return mblnShowInformational
        End Get
        Set(ByVal blnValue As Boolean)
            mblnShowInformational = blnValue
        End Set
    End Property

    ''' <summary>
    ''' Each Alignment* Boolean property reads or changes a single bit of the combined alignment and
    ''' leaves the other bits alone. For example, if Alignment is Left Or Top, setting AlignmentTop
    ''' to False leaves only Left set.
    ''' </summary>
    Public Property AlignmentLeft() As Boolean
        Get
            Return (meAlignment And Prompter.Alignments.Left) = Prompter.Alignments.Left
        End Get
        Set(ByVal blnValue As Boolean)
            If blnValue Then
                meAlignment = meAlignment Or Prompter.Alignments.Left
            Else
                meAlignment = meAlignment And (Not Prompter.Alignments.Left)
            End If
        End Set
    End Property
    Public Property AlignmentRight() As Boolean
        Get
            Return (meAlignment And Prompter.Alignments.Right) = Prompter.Alignments.Right
        End Get
        Set(ByVal blnValue As Boolean)
            If blnValue Then
                meAlignment = meAlignment Or Prompter.Alignments.Right
            Else
                meAlignment = meAlignment And (Not Prompter.Alignments.Right)
            End If
        End Set
    End Property
    Public Property AlignmentTop() As Boolean
        Get
            Return (meAlignment And Prompter.Alignments.Top) = Prompter.Alignments.Top
        End Get
        Set(ByVal blnValue As Boolean)
            If blnValue Then
                meAlignment = meAlignment Or Prompter.Alignments.Top
            Else
                meAlignment = meAlignment And (Not Prompter.Alignments.Top)
            End If
        End Set
    End Property
    Public Property AlignmentBottom() As Boolean
        Get
            Return (meAlignment And Prompter.Alignments.Bottom) = Prompter.Alignments.Bottom
        End Get
        Set(ByVal blnValue As Boolean)
            If blnValue Then
                meAlignment = meAlignment Or Prompter.Alignments.Bottom
            Else
                meAlignment = meAlignment And (Not Prompter.Alignments.Bottom)
            End If
        End Set
    End Property
    Public Property AlignmentCenter() As Boolean
        Get
            Return (meAlignment And Prompter.Alignments.Center) = Prompter.Alignments.Center
        End Get
        Set(ByVal blnValue As Boolean)
            If blnValue Then
                meAlignment = meAlignment Or Prompter.Alignments.Center
            Else
                meAlignment = meAlignment And (Not Prompter.Alignments.Center)
            End If
        End Set
    End Property
    Public Property AlignmentPrimaryScreen() As Boolean
        Get
            Return (meAlignment And Prompter.Alignments.KeepOnPrimary) = Prompter.Alignments.KeepOnPrimary
        End Get
        Set(ByVal blnValue As Boolean)
            If blnValue Then
                meAlignment = meAlignment Or Prompter.Alignments.KeepOnPrimary
            Else
                meAlignment = meAlignment And (Not Prompter.Alignments.KeepOnPrimary)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Replaces all alignment bits in one step, unlike the single-bit properties above.
    ''' </summary>
    Public Property Alignment() As Prompter.Alignments
        Get
            Return meAlignment
        End Get
        Set(ByVal value As Prompter.Alignments)
            meAlignment = value
        End Set
    End Property

    ''' <summary>
    ''' Last known dialog position and size. SavePositions writes them without touching any other
    ''' setting, and SetData applies them even when UseDefaults is True.
    ''' </summary>
    Public Property LastUsedLeft() As Integer
        Get
            Return mintPriorLeft
        End Get
        Set(ByVal intValue As Integer)
            mintPriorLeft = intValue
        End Set
    End Property
    Public Property LastUsedTop() As Integer
        Get
            Return mintPriorTop
        End Get
        Set(ByVal intValue As Integer)
            mintPriorTop = intValue
        End Set
    End Property
    Public Property LastUsedWidth() As Integer
        Get
            Return mintPriorWidth
        End Get
        Set(ByVal intValue As Integer)
            mintPriorWidth = intValue
        End Set
    End Property
    Public Property LastUsedHeight() As Integer
        Get
            Return mintPriorHeight
        End Get
        Set(ByVal intValue As Integer)
            mintPriorHeight = intValue
        End Set
    End Property

    ''' <summary>
    ''' Only has an effect together with UseCustomFont, because both values are written into and
    ''' read from the same CustomFontSize element.
    ''' </summary>
    Public Property CustomFontSize() As Integer
        Get
            Return mintOversizedFontSize
        End Get
        Set(ByVal value As Integer)
            mintOversizedFontSize = value
        End Set
    End Property
    Public Property RestoreLastPosition() As Boolean
        Get
            Return mblnRestoreLastPosition
        End Get
        Set(ByVal blnValue As Boolean)
            mblnRestoreLastPosition = blnValue
        End Set
    End Property
    Public Property RestoreLastSize() As Boolean
        Get
            Return mblnRestoreLastSize
        End Get
        Set(ByVal blnValue As Boolean)
            mblnRestoreLastSize = blnValue
        End Set
    End Property
    Public Property PreferencesPerUser() As Boolean
        Get
            Return mblnPreferencesPerUser
        End Get
        Set(ByVal blnValue As Boolean)
            mblnPreferencesPerUser = blnValue
        End Set
    End Property
    Public Property PromptInTray() As Boolean
        Get
            Return mblnPromptInTray
        End Get
        Set(ByVal blnValue As Boolean)
            mblnPromptInTray = blnValue
        End Set
    End Property
    ''' <summary>
    ''' Both branches reset the fields and reload with Reload True, so the flag just set is not
    ''' overwritten by the value stored in the file.
    ''' </summary>
    Public Property UseDefaults() As Boolean
        Get
            Return mblnUseDefaults
        End Get
        Set(ByVal blnValue As Boolean)
            mblnUseDefaults = blnValue
            If mblnUseDefaults Then
                ResetDefaults()
                ' The name is swapped only for the duration of the load, so that SettingsFile and
                ' the element search point at the "Default" configuration. It is then put back, so
                ' a later Save still writes under this configuration's own name. Because the flag
                ' is True at this point, SetData applies only the Remembered values it finds.
                Dim strWork As String = mstrConfigurationName
                mstrConfigurationName = "Default"
                Call Load(True)
                mstrConfigurationName = strWork
            Else
                ' With the flag False, this reloads this configuration's own stored behavior,
                ' position and size values over the fresh defaults.
                ResetDefaults()
                Call Load(True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changes which file and which element later calls use, without resetting or loading. A
    ''' following Save therefore writes the current in-memory values under the new identity.
    ''' </summary>
    Public Sub ChangeName(ByVal AppId As String, ByVal ConfigName As String)

        mstrApplicationId = AppId
        mstrConfigurationName = ConfigName

    End Sub


    ''' <summary>
    ''' A public load always rereads the UseDefaults flag from the file.
    ''' </summary>
    Public Sub Load()
        Call Load(False)
    End Sub
    ''' <summary>
    ''' Every exception is caught and ignored. A missing file, unreadable XML or a child element
    ''' without a Name attribute simply ends the load, and the fields keep whatever values they had
    ''' before the call.
    ''' </summary>
    Private Sub Load(ByVal Reload As Boolean)

        Dim objDocument As New sx.XmlDocument()
        Dim objNodeSetting As sx.XmlNode = Nothing
        Dim objNodeSettings As sx.XmlNode
        Dim objMutex As synch.Mutex = Nothing

        Try

            'we test to see if the xml file exists, if it does not exist all the values will be the defaults
            objMutex = New synch.Mutex(False, "PromptSettings")
            ' Save and SavePositions wait on the same named mutex, so a read and a write that use
            ' this name cannot overlap.
            objMutex.WaitOne()

            ' When no file exists, an empty Settings element is searched instead, so no
            ' configuration is found and no field changes.
            If System.IO.File.Exists(SettingsFile()) Then
                objDocument.Load(SettingsFile())
                objNodeSettings = objDocument.SelectSingleNode("Settings")
            Else
                objNodeSettings = objDocument.CreateElement("Settings")
                'no existing file with that name
            End If

            'choose the configuration setting we want

            For Each objNodeSetting In objNodeSettings.ChildNodes()
                ' Names are compared without regard to case, and the first match wins. On a miss
                ' the loop variable is set to Nothing, so after the loop it refers to a matching
                ' element or is Nothing.
                If (StrComp(objNodeSetting.Attributes("Name").Value, mstrConfigurationName, CompareMethod.Text) = 0) Then
                    Exit For
                Else
                    objNodeSetting = Nothing
                End If
            Next

            ' SetData receives the element as serialized text and parses it again on its own. Its
            ' success flag is ignored here.
            If (objNodeSetting IsNot Nothing) Then
                SetData(objNodeSetting.OuterXml, Reload)
            End If
        Catch ex As Exception
        Finally
            ' ReleaseMutex throws when the thread does not own the mutex, for example when the
            ' failure happened before WaitOne returned. That exception is swallowed so that Close
            ' still runs.
            If (Not (objMutex Is Nothing)) Then
                Try
                    objMutex.ReleaseMutex()
                Catch ex As Exception
                End Try
                objMutex.Close()
                objMutex = Nothing
            End If
            objDocument = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the stored element for this configuration with a freshly built one and writes the
    ''' whole file back. Every exception is swallowed, so a failed save leaves no sign for the
    ''' caller.
    ''' </summary>
    Public Sub Save()

        Dim objDocument As New sx.XmlDocument()
        Dim objXMLContent As sx.XmlNode
        Dim objNodeSetting As sx.XmlNode = Nothing
        Dim objNodeSettings As sx.XmlNode
        Dim objMutex As synch.Mutex = Nothing

        Try

            objMutex = New synch.Mutex(False, "PromptSettings")
            objMutex.WaitOne()

            ' The new Configuration element is parsed into this document first, so the node
            ' belongs to the document when it is appended below, even after the existing file is
            ' loaded into the same document object.
            objDocument.LoadXml(GetData())
            objXMLContent = objDocument.SelectSingleNode("Configuration")

            ' Without an existing file, a detached Settings element is created, which becomes the
            ' only root once it is reserialized further down.
            If System.IO.File.Exists(SettingsFile()) Then
                objDocument.Load(SettingsFile())
                objNodeSettings = objDocument.SelectSingleNode("Settings")
            Else
                objNodeSettings = objDocument.CreateElement("Settings")
            End If

            'the xml file exists so we must do a search thru the list of "configurations" to see if this config is already
            'there and remove it so the current config can be added (get overwritten).

            For Each objNodeSetting In objNodeSettings.ChildNodes()
                ' Only the first element whose name matches, ignoring case, is removed. Leaving
                ' the loop straight away avoids continuing to enumerate a collection that was just
                ' changed.
                If (StrComp(objNodeSetting.Attributes("Name").Value, mstrConfigurationName, CompareMethod.Text) = 0) Then
                    objNodeSettings.RemoveChild(objNodeSetting)
                    Exit For
                Else
                    objNodeSetting = Nothing
                End If
            Next

            ' The new element goes at the end, so a configuration that is saved again moves to the
            ' last position in the file.
            objNodeSettings.AppendChild(objXMLContent)

            ' The Settings element is reparsed from its own text, which makes it the document root
            ' whether it came from the file or was created detached.
            objDocument.LoadXml(objNodeSettings.OuterXml)
            ' The serialized text of an element has no XML declaration, so one is inserted before
            ' the root before the file is written.
            If (objDocument.FirstChild.NodeType <> sx.XmlNodeType.XmlDeclaration) Then
                Dim objNewDeclaration As sx.XmlDeclaration = objDocument.CreateXmlDeclaration("1.0", "UTF-8", "yes")
                ' Create a reference to the root node
                Dim root As sx.XmlElement = objDocument.DocumentElement
                Try
                    ' Insert the XmlDeclaration object before the root node
                    objDocument.InsertBefore(objNewDeclaration, root)
                Catch ex As Exception
                End Try
            End If
            ' The whole file is overwritten, including the Configuration elements of other names
            ' that were loaded above.
            objDocument.Save(SettingsFile())
        Catch ex As Exception
        Finally
            If (Not (objMutex Is Nothing)) Then
                Try
                    objMutex.ReleaseMutex()
                Catch ex As Exception
                End Try
                objMutex.Close()
            End If
            objMutex = Nothing
            objDocument = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Writes only the Top, Left, Height and Width values under Remembered, and leaves the other
    ''' stored settings of the configuration as they are. Any missing Configuration element,
    ''' Remembered element or value element is created first.
    ''' </summary>
    Friend Sub SavePositions()

        Dim objDocument As New sx.XmlDocument()
        Dim objNodeSetting As sx.XmlNode = Nothing
        Dim objNodeSettings As sx.XmlNode = Nothing
        Dim objNodeHeight As sx.XmlNode
        Dim objNodeLeft As sx.XmlNode
        Dim objNodeRemembered As sx.XmlNode

        Dim objMutex As synch.Mutex = Nothing

        Try

            objMutex = New synch.Mutex(False, "PromptSettings")
            objMutex.WaitOne()

            If System.IO.File.Exists(SettingsFile()) Then
                objDocument.Load(SettingsFile())
                objNodeSettings = objDocument.SelectSingleNode("Settings")
            End If

            ' A missing file and a file without a Settings root are both handled by starting a new
            ' Settings element.
            If (objNodeSettings Is Nothing) Then
                objNodeSettings = objDocument.CreateElement("Settings")
            End If

            For Each objNodeSetting In objNodeSettings.ChildNodes()
                If (StrComp(objNodeSetting.Attributes("Name").Value, mstrConfigurationName, CompareMethod.Text) = 0) Then
                    Exit For
                Else
                    objNodeSetting = Nothing
                End If
            Next

            ' No matching configuration exists yet, so an element is created that holds only the
            ' name, and the Remembered values are added to it.
            If (objNodeSetting Is Nothing) Then
                objNodeSetting = objDocument.CreateElement("Configuration")
                objNodeSetting.Attributes.Append(objDocument.CreateAttribute("Name"))
                objNodeSetting.Attributes("Name").Value = mstrConfigurationName
                objNodeSettings.AppendChild(objNodeSetting)
            End If

            'before each of the sections is instantiated we must test if it exists

            objNodeRemembered = objNodeSetting.SelectSingleNode("Remembered")
            ' Each element is looked up before it is created, so saving several times updates the
            ' existing elements and never adds duplicates.
            If (objNodeRemembered Is Nothing) Then
                objNodeRemembered = objDocument.CreateElement("Remembered")
                objNodeSetting.AppendChild(objNodeRemembered)
            End If

            Dim objNodeTop As sx.XmlNode = objNodeRemembered.SelectSingleNode("Top")

            If (objNodeTop Is Nothing) Then
                objNodeTop = objDocument.CreateElement("Top")
                objNodeRemembered.AppendChild(objNodeTop)
            End If
            objNodeTop.InnerText = mintPriorTop.ToString()

            objNodeLeft = objNodeRemembered.SelectSingleNode("Left")
            If (objNodeLeft Is Nothing) Then
                objNodeLeft = objDocument.CreateElement("Left")
                objNodeRemembered.AppendChild(objNodeLeft)
            End If
            objNodeLeft.InnerText = mintPriorLeft.ToString()

            objNodeHeight = objNodeRemembered.SelectSingleNode("Height")
            If (objNodeHeight Is Nothing) Then
                objNodeHeight = objDocument.CreateElement("Height")
                objNodeRemembered.AppendChild(objNodeHeight)
            End If
            objNodeHeight.InnerText = mintPriorHeight.ToString()

            Dim objNodeWidth As sx.XmlNode = objNodeRemembered.SelectSingleNode("Width")
            If (objNodeWidth Is Nothing) Then
                objNodeWidth = objDocument.CreateElement("Width")
                objNodeRemembered.AppendChild(objNodeWidth)
            End If
            objNodeWidth.InnerText = mintPriorWidth.ToString()

            ' The same reparse and declaration step as in Save, so both methods write files with
            ' the same layout.
            objDocument.LoadXml(objNodeSettings.OuterXml)
            If (objDocument.FirstChild.NodeType <> sx.XmlNodeType.XmlDeclaration) Then
                Dim objNewDeclaration As sx.XmlDeclaration = objDocument.CreateXmlDeclaration("1.0", "UTF-8", "yes")
                'Create a reference to the root node
                Dim root As sx.XmlElement = objDocument.DocumentElement
                Try
                    ' Insert the XmlDeclaration object before the root node
                    objDocument.InsertBefore(objNewDeclaration, root)
                Catch ex As Exception
                End Try
            End If
            objDocument.Save(SettingsFile())
        Catch ex As Exception
        Finally
            If (Not (objMutex Is Nothing)) Then
                Try
                    objMutex.ReleaseMutex()
                Catch ex As Exception
                End Try
                objMutex.Close()
            End If
            objMutex = Nothing
            objDocument = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Looks at the sections stored for this application id, first in the current-user hive and
    ''' then in the local-machine hive. Every section whose configuration name does not appear in
    ''' ActiveConfigurationNames is removed. This works on its own INI section store and does not
    ''' touch the XML files used by Load and Save.
    ''' </summary>
    Public Sub DeleteOrphanedConfigs(ByVal ActiveConfigurationNames As List(Of String))

        Dim Sections As INI.Sections
        Dim Section As INI.Section
        Dim intIndex As Integer
        Dim intSearchIndex As Integer
        Dim strConfigName As String
        Dim blnFound As Boolean
        Dim strNamePath() As String

        ' Check User settings.
        Sections = INI.IniFile.GetSections(INI.HiveConstants.HKEY_CURRENT_USER, mstrApplicationId + ".PromptSettings")
        ' The loop runs from the last index down to zero, so removing a section cannot shift
        ' entries that have not been visited yet.
        For intIndex = Sections.Count - 1 To 0 Step -1
            Section = Sections.Item(intIndex)

            ' The configuration name is the part after the last backslash. For example, a section
            ' named "Prompts\Orders" gives "Orders", and a name without a backslash is used whole.
            strNamePath = Split(Section.SectionName, "\")
            strConfigName = strNamePath(UBound(strNamePath))
            blnFound = False
            For intSearchIndex = 0 To ActiveConfigurationNames.Count - 1
                If (StrComp(strConfigName, ActiveConfigurationNames(intSearchIndex), CompareMethod.Text) = 0) Then
                    blnFound = True
                    Exit For
                End If
            Next
            ' Matching ignores case. If the active list is empty, every section in the hive is
            ' removed.
            If (Not blnFound) Then
                Sections.Remove(Section)
            End If
        Next

        ' Check Local Machine settings.
        Sections = INI.IniFile.GetSections(INI.HiveConstants.HKEY_LOCAL_MACHINE, mstrApplicationId + ".PromptSettings")
        ' Same pass as above, run against the local-machine hive.
        For intIndex = Sections.Count - 1 To 0 Step -1
            Section = Sections.Item(intIndex)
            strNamePath = Split(Section.SectionName, "\")
            strConfigName = strNamePath(UBound(strNamePath))
            blnFound = False
            For intSearchIndex = 0 To ActiveConfigurationNames.Count - 1
                If (StrComp(strConfigName, ActiveConfigurationNames(intSearchIndex), CompareMethod.Text) = 0) Then
                    blnFound = True
                    Exit For
                End If
            Next
            If (Not blnFound) Then
                Sections.Remove(Section)
            End If
        Next intIndex

    End Sub
    ''' <summary>
    ''' Builds a detached Configuration element from the fields and returns it as text. When
    ''' UseDefaults is True, only the UseDefaults flag and the Remembered values are written.
    ''' SetData ignores the other sections in that case anyway.
    ''' </summary>
    Private Function GetData() As String

        Dim objDocument As New sx.XmlDocument()
        Dim objNodeSetting As sx.XmlNode
        Dim objNodeBehaviors As sx.XmlNode
        Dim objNodeUseDefaults As sx.XmlNode
        Dim objNodeRequireFullEntry As sx.XmlNode
        Dim objNodeKeepOnTop As sx.XmlNode
        Dim objNodeKeepOnPrimary As sx.XmlNode
        Dim objNodeAsynchronous As sx.XmlNode
        Dim objNodeSingleton As sx.XmlNode
        Dim objNodeLockAnchors As sx.XmlNode
        Dim objNodeUseLastPosition As sx.XmlNode
        Dim objNodeAnchorOnLeft As sx.XmlNode
        Dim objNodeLockTextOnDbLookup As sx.XmlNode
        Dim objNodeUsePriorValuesAsDefault As sx.XmlNode
        Dim objNodeShowInformationalData As sx.XmlNode
        Dim objNodePromptInTray As sx.XmlNode
        Dim objNodeAlignerSettings As sx.XmlNode
        Dim objNodeAnchorOnRight As sx.XmlNode
        Dim objNodeAnchorOnBottom As sx.XmlNode
        Dim objNodeAnchorOnTop As sx.XmlNode
        Dim objNodeCenterScreen As sx.XmlNode
        Dim objNodeSize As sx.XmlNode
        Dim objNodeAutoSize As sx.XmlNode
        Dim objNodeCustomFontSize As sx.XmlNode
        Dim objNodeLockDialogSize As sx.XmlNode
        Dim objNodeRemembered As sx.XmlNode
        Dim objNodeLeft As sx.XmlNode
        Dim objNodeTop As sx.XmlNode
        Dim objNodeWidth As sx.XmlNode
        Dim objNodeHeight As sx.XmlNode

        objNodeSetting = objDocument.CreateElement("Configuration")
        objNodeSetting.Attributes.Append(objDocument.CreateAttribute("Name"))
        objNodeSetting.Attributes("Name").Value = mstrConfigurationName

        objNodeBehaviors = objDocument.CreateElement("Behaviors")
        objNodeSetting.AppendChild(objNodeBehaviors)

        objNodeUseDefaults = objDocument.CreateElement("UseDefaults")
        objNodeUseDefaults.InnerText = Bool(mblnUseDefaults)
        objNodeBehaviors.AppendChild(objNodeUseDefaults)
        ' The empty True branch means that a configuration which uses the defaults stores none of
        ' its own behavior, position or size values.
        If (mblnUseDefaults) Then
        Else
            objNodeRequireFullEntry = objDocument.CreateElement("RequireFullEntry")
            objNodeRequireFullEntry.InnerText = Bool(mblnRequireEntry)
            objNodeBehaviors.AppendChild(objNodeRequireFullEntry)

            objNodeKeepOnTop = objDocument.CreateElement("KeepOnTop")
            objNodeKeepOnTop.InnerText = Bool(mblnKeepOnTop)
            objNodeBehaviors.AppendChild(objNodeKeepOnTop)

            objNodeAsynchronous = objDocument.CreateElement("Asynchronous")
            objNodeAsynchronous.InnerText = Bool(mblnAsynchronous)
            objNodeBehaviors.AppendChild(objNodeAsynchronous)

            objNodeSingleton = objDocument.CreateElement("Singleton")
            objNodeSingleton.InnerText = Bool(mblnSingleton)
            objNodeBehaviors.AppendChild(objNodeSingleton)

            objNodeLockTextOnDbLookup = objDocument.CreateElement("LockTextOnDbLookup")
            objNodeLockTextOnDbLookup.InnerText = Bool(mblnLockTextOnDbLookup)
            objNodeBehaviors.AppendChild(objNodeLockTextOnDbLookup)

            objNodeUsePriorValuesAsDefault = objDocument.CreateElement("UsePriorValuesAsDefault")
            objNodeUsePriorValuesAsDefault.InnerText = Bool(mblnRememberLast)
            objNodeBehaviors.AppendChild(objNodeUsePriorValuesAsDefault)

            objNodeShowInformationalData = objDocument.CreateElement("ShowInformationalData")
            objNodeShowInformationalData.InnerText = Bool(mblnShowInformational)
            objNodeBehaviors.AppendChild(objNodeShowInformationalData)

            objNodePromptInTray = objDocument.CreateElement("PromptInTray")
            objNodePromptInTray.InnerText = Bool(mblnPromptInTray)
            objNodeBehaviors.AppendChild(objNodePromptInTray)

            ' Each alignment bit is written as its own Boolean element, so SetData can rebuild the
            ' combined value bit by bit.
            objNodeAlignerSettings = objDocument.CreateElement("Position")
            objNodeSetting.AppendChild(objNodeAlignerSettings)

            objNodeLockAnchors = objDocument.CreateElement("LockAnchors")
            objNodeLockAnchors.InnerText = Bool(mblnLockAnchors)
            objNodeAlignerSettings.AppendChild(objNodeLockAnchors)

            objNodeUseLastPosition = objDocument.CreateElement("UseLastPosition")
            objNodeUseLastPosition.InnerText = Bool(mblnRestoreLastPosition)
            objNodeAlignerSettings.AppendChild(objNodeUseLastPosition)

            objNodeAnchorOnLeft = objDocument.CreateElement("AnchorOnLeft")
            ' A bit test. For example, when the alignment is Left Or Top, AnchorOnLeft and
            ' AnchorOnTop are written True and the other four anchor elements False.
            objNodeAnchorOnLeft.InnerText = Bool((meAlignment And Prompter.Alignments.Left) = Prompter.Alignments.Left)
            objNodeAlignerSettings.AppendChild(objNodeAnchorOnLeft)

            objNodeAnchorOnRight = objDocument.CreateElement("AnchorOnRight")
            objNodeAnchorOnRight.InnerText = Bool((meAlignment And Prompter.Alignments.Right) = Prompter.Alignments.Right)
            objNodeAlignerSettings.AppendChild(objNodeAnchorOnRight)

            objNodeAnchorOnTop = objDocument.CreateElement("AnchorOnTop")
            objNodeAnchorOnTop.InnerText = Bool((meAlignment And Prompter.Alignments.Top) = Prompter.Alignments.Top)
            objNodeAlignerSettings.AppendChild(objNodeAnchorOnTop)

            objNodeAnchorOnBottom = objDocument.CreateElement("AnchorOnBottom")
            objNodeAnchorOnBottom.InnerText = Bool((meAlignment And Prompter.Alignments.Bottom) = Prompter.Alignments.Bottom)
            objNodeAlignerSettings.AppendChild(objNodeAnchorOnBottom)

            objNodeCenterScreen = objDocument.CreateElement("CenterScreen")
            objNodeCenterScreen.InnerText = Bool((meAlignment And Prompter.Alignments.Center) = Prompter.Alignments.Center)
            objNodeAlignerSettings.AppendChild(objNodeCenterScreen)

            objNodeKeepOnPrimary = objDocument.CreateElement("KeepOnPrimaryDisplay")
            objNodeKeepOnPrimary.InnerText = Bool((meAlignment And Prompter.Alignments.KeepOnPrimary) = Prompter.Alignments.KeepOnPrimary)
            objNodeAlignerSettings.AppendChild(objNodeKeepOnPrimary)


            objNodeSize = objDocument.CreateElement("Size")
            objNodeSetting.AppendChild(objNodeSize)

            objNodeAutoSize = objDocument.CreateElement("UseLastSize")
            objNodeAutoSize.InnerText = Bool(mblnRestoreLastSize)
            objNodeSize.AppendChild(objNodeAutoSize)

            objNodeLockDialogSize = objDocument.CreateElement("LockSize")
            objNodeLockDialogSize.InnerText = Bool(mblnLockSize)
            objNodeSize.AppendChild(objNodeLockDialogSize)

            objNodeAutoSize = objDocument.CreateElement("AutoSizeDialog")
            objNodeAutoSize.InnerText = Bool(mblnAutoSizeDialog)
            objNodeSize.AppendChild(objNodeAutoSize)

            ' The flag is stored as the Use attribute and the size as the element text. SetData
            ' reads both, so the attribute has to be kept if this layout changes.
            objNodeCustomFontSize = objDocument.CreateElement("CustomFontSize")
            objNodeCustomFontSize.Attributes.Append(objDocument.CreateAttribute("Use"))
            objNodeCustomFontSize.Attributes("Use").Value = Bool(mblnOversizedText)
            objNodeCustomFontSize.InnerText = mintOversizedFontSize.ToString()
            objNodeSize.AppendChild(objNodeCustomFontSize)
        End If

        ' Remembered is written in every case, which is why position and size survive even when
        ' UseDefaults is True.
        objNodeRemembered = objDocument.CreateElement("Remembered")
        objNodeSetting.AppendChild(objNodeRemembered)

        objNodeTop = objDocument.CreateElement("Top")
        objNodeTop.InnerText = mintPriorTop.ToString()
        objNodeRemembered.AppendChild(objNodeTop)

        objNodeLeft = objDocument.CreateElement("Left")
        objNodeLeft.InnerText = mintPriorLeft.ToString()
        objNodeRemembered.AppendChild(objNodeLeft)

        objNodeWidth = objDocument.CreateElement("Width")
        objNodeWidth.InnerText = mintPriorWidth.ToString()
        objNodeRemembered.AppendChild(objNodeWidth)

        objNodeHeight = objDocument.CreateElement("Height")
        objNodeHeight.InnerText = mintPriorHeight.ToString()
        objNodeRemembered.AppendChild(objNodeHeight)

        objDocument = Nothing

        ' Only the element is returned, with no XML declaration. Save parses it into its own
        ' document.
        Return objNodeSetting.OuterXml

    End Function

    ''' <summary>
    ''' Applies one Configuration element to the fields. Elements that are missing leave their
    ''' fields unchanged, which is what makes the "Default" then named layering work. It returns
    ''' True when the whole element was applied. On any exception it returns False, and the fields
    ''' assigned before the failure keep their new values.
    ''' </summary>
    Private Function SetData(ByVal value As String, ByVal Reload As Boolean) As Boolean

        Dim objDocument As New sx.XmlDocument()
        Dim objNodeSetting As sx.XmlNode = Nothing
        Dim objNodeBehaviors As sx.XmlNode = Nothing
        Dim objNodeUseDefaults As sx.XmlNode = Nothing
        Dim objNodeRequireFullEntry As sx.XmlNode = Nothing
        Dim objNodeKeepOnTop As sx.XmlNode = Nothing
        Dim objNodeAsynchronous As sx.XmlNode = Nothing
        Dim objNodeSingleton As sx.XmlNode = Nothing
        Dim objNodeLockAnchors As sx.XmlNode = Nothing
        Dim objNodeUseLastPosition As sx.XmlNode = Nothing
        Dim objNodeAnchorOnLeft As sx.XmlNode = Nothing
        Dim objNodeLockTextOnDBLookup As sx.XmlNode = Nothing
        Dim objNodeUsePrior As sx.XmlNode = Nothing
        Dim objNodeShowInformational As sx.XmlNode = Nothing
        Dim objNodePromptInTray As sx.XmlNode = Nothing
        Dim objNodeAligner As sx.XmlNode = Nothing
        Dim objNodeAnchorOnRight As sx.XmlNode = Nothing
        Dim objNodeAnchorOnBottom As sx.XmlNode = Nothing
        Dim objNodeAnchorOnTop As sx.XmlNode = Nothing
        Dim objNodeCenterOnScreen As sx.XmlNode = Nothing
        Dim objNodeKeepOnPrimary As sx.XmlNode = Nothing
        Dim objNodeSize As sx.XmlNode = Nothing
        Dim objNodeUsePriorSize As sx.XmlNode = Nothing
        Dim objNodeLockSize As sx.XmlNode = Nothing
        Dim objNodeAutoSize As sx.XmlNode = Nothing
        Dim objNodeCustomFontSize As sx.XmlNode = Nothing
        Dim objNodeRemembered As sx.XmlNode = Nothing
        Dim objNodeLeft As sx.XmlNode = Nothing
        Dim objNodeTop As sx.XmlNode = Nothing
        Dim objNodeWidth As sx.XmlNode = Nothing
        Dim objNodeHeight As sx.XmlNode = Nothing

        Try

            ' If the text's root is not Configuration, objNodeSetting is Nothing. The next line
            ' then throws, and the function returns False without changing anything.
            objDocument.LoadXml(value)
            objNodeSetting = objDocument.SelectSingleNode("Configuration")

            objNodeBehaviors = objNodeSetting.SelectSingleNode("Behaviors")
            objNodeAligner = objNodeSetting.SelectSingleNode("Position")
            objNodeSize = objNodeSetting.SelectSingleNode("Size")
            objNodeRemembered = objNodeSetting.SelectSingleNode("Remembered")
            'default values are look at first.
            If (objNodeBehaviors IsNot Nothing) Then
                objNodeUseDefaults = objNodeBehaviors.SelectSingleNode("UseDefaults")
                objNodeRequireFullEntry = objNodeBehaviors.SelectSingleNode("RequireFullEntry")
                objNodeKeepOnTop = objNodeBehaviors.SelectSingleNode("KeepOnTop")
                objNodeAsynchronous = objNodeBehaviors.SelectSingleNode("Asynchronous")
                objNodeSingleton = objNodeBehaviors.SelectSingleNode("Singleton")
                objNodeLockTextOnDBLookup = objNodeBehaviors.SelectSingleNode("LockTextOnDbLookup")
                objNodeUsePrior = objNodeBehaviors.SelectSingleNode("UsePriorValuesAsDefault")
                objNodeShowInformational = objNodeBehaviors.SelectSingleNode("ShowInformationalData")
                objNodePromptInTray = objNodeBehaviors.SelectSingleNode("PromptInTray")
                ' When Reload is True, the UseDefaults flag just set by the property setter stays
                ' in force instead of being replaced by the stored flag.
                If (Not Reload) Then
                    If (objNodeUseDefaults IsNot Nothing) Then mblnUseDefaults = Bool(objNodeUseDefaults.InnerText)
                End If

            End If

            ' With UseDefaults True, everything down to the Remembered section is skipped, and the
            ' fields keep their reset or previously loaded values.
            If (mblnUseDefaults = False) Then
                If (objNodeRequireFullEntry IsNot Nothing) Then mblnRequireEntry = Bool(objNodeRequireFullEntry.InnerText)
                If (objNodeKeepOnTop IsNot Nothing) Then mblnKeepOnTop = Bool(objNodeKeepOnTop.InnerText)
                If (objNodeAsynchronous IsNot Nothing) Then mblnAsynchronous = Bool(objNodeAsynchronous.InnerText)
                If (objNodeSingleton IsNot Nothing) Then mblnSingleton = Bool(objNodeSingleton.InnerText)
                If (objNodeLockTextOnDBLookup IsNot Nothing) Then mblnLockTextOnDbLookup = Bool(objNodeLockTextOnDBLookup.InnerText)
                If (objNodeUsePrior IsNot Nothing) Then mblnRememberLast = Bool(objNodeUsePrior.InnerText)
                If (objNodeShowInformational IsNot Nothing) Then mblnShowInformational = Bool(objNodeShowInformational.InnerText)
                If (objNodePromptInTray IsNot Nothing) Then mblnPromptInTray = Bool(objNodePromptInTray.InnerText)
                If (objNodeAligner IsNot Nothing) Then
                    objNodeLockAnchors = objNodeAligner.SelectSingleNode("LockAnchors")
                    objNodeUseLastPosition = objNodeAligner.SelectSingleNode("UseLastPosition")
                    objNodeAnchorOnLeft = objNodeAligner.SelectSingleNode("AnchorOnLeft")
                    objNodeAnchorOnRight = objNodeAligner.SelectSingleNode("AnchorOnRight")
                    objNodeAnchorOnTop = objNodeAligner.SelectSingleNode("AnchorOnTop")
                    objNodeAnchorOnBottom = objNodeAligner.SelectSingleNode("AnchorOnBottom")
                    objNodeCenterOnScreen = objNodeAligner.SelectSingleNode("CenterScreen")
                    objNodeKeepOnPrimary = objNodeAligner.SelectSingleNode("KeepOnPrimaryDisplay")
                    ' The alignment is cleared only when a Position section exists. It is then
                    ' rebuilt from the anchor flags that are present and True. For example,
                    ' AnchorOnRight True and CenterScreen True give Right Or Center.
                    meAlignment = Prompter.Alignments.None
                    If (objNodeLockAnchors IsNot Nothing) Then mblnLockAnchors = Bool(objNodeLockAnchors.InnerText)
                    If (objNodeUseLastPosition IsNot Nothing) Then mblnRestoreLastPosition = Bool(objNodeUseLastPosition.InnerText)
                    If (objNodeAnchorOnLeft IsNot Nothing) Then
                        If Bool(objNodeAnchorOnLeft.InnerText) Then meAlignment = meAlignment Or Prompter.Alignments.Left
                    End If
                    If (objNodeAnchorOnRight IsNot Nothing) Then
                        If Bool(objNodeAnchorOnRight.InnerText) Then meAlignment = meAlignment Or Prompter.Alignments.Right
                    End If
                    If (objNodeAnchorOnTop IsNot Nothing) Then
                        If Bool(objNodeAnchorOnTop.InnerText) Then meAlignment = meAlignment Or Prompter.Alignments.Top
                    End If
                    If (objNodeAnchorOnBottom IsNot Nothing) Then
                        If Bool(objNodeAnchorOnBottom.InnerText) Then meAlignment = meAlignment Or Prompter.Alignments.Bottom
                    End If
                    If (objNodeCenterOnScreen IsNot Nothing) Then
                        If Bool(objNodeCenterOnScreen.InnerText) Then meAlignment = meAlignment Or Prompter.Alignments.Center
                    End If
                    If (objNodeKeepOnPrimary IsNot Nothing) Then
                        If Bool(objNodeKeepOnPrimary.InnerText) Then meAlignment = meAlignment Or Prompter.Alignments.KeepOnPrimary
                    End If
                End If
                If (objNodeSize IsNot Nothing) Then
                    objNodeUsePriorSize = objNodeSize.SelectSingleNode("UseLastSize")
                    objNodeLockSize = objNodeSize.SelectSingleNode("LockSize")
                    objNodeAutoSize = objNodeSize.SelectSingleNode("AutoSizeDialog")
                    objNodeCustomFontSize = objNodeSize.SelectSingleNode("CustomFontSize")
                    If (objNodeUsePriorSize IsNot Nothing) Then mblnRestoreLastSize = Bool(objNodeUsePriorSize.InnerText)
                    If (objNodeLockSize IsNot Nothing) Then mblnLockSize = Bool(objNodeLockSize.InnerText)
                    If (objNodeAutoSize IsNot Nothing) Then mblnAutoSizeDialog = Bool(objNodeAutoSize.InnerText)
                    ' A CustomFontSize element without a Use attribute, or with non-numeric text,
                    ' throws here. SetData then returns False and the Remembered values are not
                    ' applied.
                    If (objNodeCustomFontSize IsNot Nothing) Then
                        mblnOversizedText = Bool(objNodeCustomFontSize.Attributes("Use").Value)
                        mintOversizedFontSize = Convert.ToInt32(objNodeCustomFontSize.InnerText)
                    End If
                End If
            End If

            ' Applied whatever the UseDefaults flag is. Each value goes through Convert.ToInt32,
            ' so text that is not numeric ends the method with False.
            If (objNodeRemembered IsNot Nothing) Then
                objNodeLeft = objNodeRemembered.SelectSingleNode("Left")
                objNodeTop = objNodeRemembered.SelectSingleNode("Top")
                objNodeWidth = objNodeRemembered.SelectSingleNode("Width")
                objNodeHeight = objNodeRemembered.SelectSingleNode("Height")
                If (objNodeLeft IsNot Nothing) Then mintPriorLeft = Convert.ToInt32(objNodeLeft.InnerText)
                If (objNodeTop IsNot Nothing) Then mintPriorTop = Convert.ToInt32(objNodeTop.InnerText)
                If (objNodeWidth IsNot Nothing) Then mintPriorWidth = Convert.ToInt32(objNodeWidth.InnerText)
                If (objNodeHeight IsNot Nothing) Then mintPriorHeight = Convert.ToInt32(objNodeHeight.InnerText)
            End If
            ' Load ignores this result, so the caller only sees a failure as fields that kept
            ' their earlier values.
            Return True
        Catch ex As Exception
            Return False
        Finally
            objDocument = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the full path of the XML file for the current application id and configuration name.
    ''' </summary>
    Private Function SettingsFile() As String
        Dim AppSettingsFile As String = ""

        ' The name "Default", in any letter case, is stored under the common application data
        ' folder, which is shared by all users. Any other name goes under the current user's local
        ' application data folder. The file name is the same in both folders, so "Default" and a
        ' named configuration end up in different files.
        If StrComp(mstrConfigurationName, "Default", CompareMethod.Text) = 0 Then
            AppSettingsFile = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
            AppSettingsFile = AppSettingsFile + "\BelviMex International\Settings\"
        Else
            AppSettingsFile = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            AppSettingsFile = AppSettingsFile + "\BelviMex International\Settings\"
        End If

        ' This runs on every lookup, including reads from Load.
        EnsureFolderExists(AppSettingsFile)

        ' Only the application id varies in the file name. All non-default configuration names of
        ' one application id therefore share one file and are told apart by their Name attributes.
        Return AppSettingsFile + "DORVERIO_" + mstrApplicationId + "_PromptSettings.xml"
    End Function

End Class
