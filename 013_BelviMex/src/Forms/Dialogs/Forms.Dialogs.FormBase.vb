Imports BelviMex.Diagnostics
Imports BelviMex.Utility

Namespace Forms.Dialogs

''' <summary>
''' Base for dialog windows. Geometry is kept in application settings under SettingKey, and ListView
''' column widths in the current-user registry hive.
''' </summary>
Public Class FormBase

    Private _settings As New My.MySettings
    Protected _initialized As Boolean

#Region " Form Settings "

    ''' <summary>
    ''' Recreated if it is ever Nothing. Each form instance holds its own settings object.
    ''' </summary>
    Private ReadOnly Property Settings() As System.Configuration.ApplicationSettingsBase
        Get
            If _settings Is Nothing Then _settings = New My.MySettings
            Return _settings
        End Get
    End Property

    ''' <summary>
    ''' Example: ProductName App and Name OptionsDialog give FormSettings.App.OptionsDialog. An
    ''' unnamed form uses its type name instead. All instances with the same Name, or unnamed
    ''' instances of the same class, share one set of values.
    ''' </summary>
    Private ReadOnly Property SettingKey() As String
        Get
            Dim Key As String = "FormSettings." & Me.ProductName & "."

            ' Add class name
            If String.IsNullOrEmpty(Me.Name) Then
                Dim ThisType As Type = Me.GetType()
                If Not (ThisType Is Nothing) Then
                    Key &= ThisType.Name
                Else
                    Key &= Me.Name
                End If
            Else
                Key &= Me.Name
            End If

            Return Key
        End Get
    End Property

    ''' <summary>
    ''' SettingsKey is set before every read or write so this form's values stay apart from those of
    ''' other forms that use the same setting names.
    ''' </summary>
    Private ReadOnly Property GetSettings() As My.MySettings
        Get
            Settings.SettingsKey = SettingKey
            Dim Result As My.MySettings = CType(Settings, My.MySettings)
            Return Result
        End Get
    End Property

    Private Sub ApplySettings()
        Settings.SettingsKey = SettingKey
        With GetSettings

            Dim FormLocation As Point
            Dim FormSize As Size
            Dim WorkingAreaRectangle As Rectangle

            ' Get the screen at the top/left of the form
            Dim FormScreen As Screen
            FormLocation = CType(.FormLocation, Point)
            FormScreen = Screen.FromPoint(FormLocation)
            If FormScreen Is Nothing Then FormScreen = Screen.PrimaryScreen

            ' Get the working area of the screen (not considering the task bar)
            WorkingAreaRectangle = FormScreen.WorkingArea
            Dim WorkingAreaSize As New Size(WorkingAreaRectangle.Width, WorkingAreaRectangle.Height)

            ' Get the previous form size
            FormSize = CType(.FormSize, Size)

            ' If the size is empty, default the size to something non-empty
            If FormSize = Size.Empty Then FormSize = New Size(400, 400)

            ' Apply size to form, but ensure it doesn't exceed the size of the working area
            If FormSize.Width > WorkingAreaSize.Width Then FormSize.Width = WorkingAreaSize.Width
            If FormSize.Height > WorkingAreaSize.Height Then FormSize.Height = WorkingAreaSize.Height
            Me.Size = FormSize

            ' If the location is empty, default the location to something non-empty
            If .FormLocation = Point.Empty Then .FormLocation = New Point(200, 200)

            ' Apply location to form, but ensure it doesn't exceed the screen's working area
            Dim DesiredRectangle As New Rectangle(.FormLocation, FormSize)
            Dim IntersectingRectangle As Rectangle = Rectangle.Intersect(DesiredRectangle, FormScreen.WorkingArea)
            Me.Location = IntersectingRectangle.Location

            ' Apply the saved window state
            If .FormWindowState <> FormWindowState.Minimized Then Me.WindowState = .FormWindowState

        End With
    End Sub

    Private Sub CollectSettings()
        ' Collect our settings from the form
        Settings.SettingsKey = SettingKey
        Dim FormSettings As My.MySettings = CType(Settings, My.MySettings)

        Select Case WindowState
            Case FormWindowState.Minimized
                ' No form settings should be changed when minimized
            Case FormWindowState.Maximized
                ' Do not change size or location
                FormSettings.FormWindowState = WindowState
            Case Else
                ' Store size in settings
                FormSettings.FormSize = Size
                FormSettings.FormLocation = Location
                FormSettings.FormWindowState = WindowState
        End Select
    End Sub

    Private Sub SaveSettings()
        Settings.SettingsKey = SettingKey
        Settings.Save()
    End Sub

#End Region

    ''' <summary>
    ''' Settings are applied before _initialized is set and before the base raises Load. Moves and
    ''' resizes made while restoring therefore trigger no saves, and Load handlers already see the
    ''' restored geometry.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        FormSettingsLoad(FormLoadSettings.All)
        _initialized = True
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Values are collected before the base raises FormClosing and written after it.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        FormSettingsSave(False)
        MyBase.OnFormClosing(e)
        Settings.SettingsKey = SettingKey
        SaveSettings()
    End Sub

    ''' <summary>
    ''' Ignored until OnLoad finishes, so the geometry applied from settings is not recorded back as
    ''' if the user had set it.
    ''' </summary>
    Protected Overrides Sub OnResizeEnd(ByVal e As EventArgs)
        If Not _initialized Then Exit Sub
        FormSettingsSave(False)
        MyBase.OnResizeEnd(e)
    End Sub

    ''' <summary>
    ''' Before OnLoad finishes, only the save is skipped. After that, every
    ''' size change writes the current settings values to storage. It does not collect the new size
    ''' itself; FormSettingsSave does that on resize end and on close.
    ''' </summary>
    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        MyBase.OnSizeChanged(e)
        If Not _initialized Then Exit Sub
        SaveSettings()
    End Sub

#Region " Form Language "

    '''<summary>Assumes mapped controls or the like.</summary>
    Private Shared Sub SetLanguageAwareness(ByVal ParentForm As Form, ByVal LanguageObject As Globalization.Language)
        ' Each top-level control is passed to LocalizeControls, and the form caption is translated
        ' last.
        With LanguageObject

            ' Localize the controls on the parent form, assuming they are mapped
            For Each ControlElement As Control In ParentForm.Controls
                ' Treat controls a little differently based on type
                LocalizeControls(ControlElement, LanguageObject)
            Next ControlElement

            ' Localize the form text for lookup purposes
            Dim FormText As String = ParentForm.Text
            ParentForm.Text = .Text(FormText)

        End With
    End Sub

    '''<subdocs>
    '''<p>Provide language-aware capabilities to the individual menu items
    '''on the parent form.</p>
    '''</subdocs>
    Private Shared Sub SetMenuLanguageRecurse(ByVal MenuItem As System.Windows.Forms.ToolStripDropDownItem, ByVal LanguageObject As Globalization.Language)
        ' Localize menu item
        MenuItem.Text = LanguageObject.Text(MenuItem.Text)

        ' Enumerate through drop-downs and localize them
        For DropDownCount As Int32 = 0 To MenuItem.DropDownItems.Count - 1
            ' Set the language on the item
            MenuItem.DropDownItems(DropDownCount).Text = LanguageObject.Text(MenuItem.DropDownItems(DropDownCount).Text)

            ' DirectCast throws for items that are not ToolStripDropDownItem, such as separators.
            ' The catch skips the recursion for those and the loop goes on.
            Try
                ' Call recursively to traverse down the menu tree
                Dim dditem As ToolStripDropDownItem = DirectCast(MenuItem.DropDownItems(DropDownCount), ToolStripDropDownItem)
                SetMenuLanguageRecurse(dditem, LanguageObject)
            Catch ex As Exception
                ' Not a drop-down, don't error, just ignore...
            End Try
        Next DropDownCount
    End Sub

    ''' <summary>
    ''' Translates the control's own non-empty Text first, then walks its direct children by exact
    ''' type. A child of an unlisted or derived type, such as a Panel or a CheckBox, matches no
    ''' Case, so neither its Text nor its children are translated. Any exception ends the walk over
    ''' the remaining children.
    ''' </summary>
    Private Shared Sub LocalizeControls(ByVal ControlInstance As Control, ByVal LanguageObject As Globalization.Language)
        If ControlInstance Is Nothing Then Exit Sub
        With LanguageObject
            '  Initial attempts to differentiate control types for language-aware tweaking
            Try
                ' The catch lets a control whose Text cannot be read or set still have its
                ' children walked.
                If Not String.IsNullOrEmpty(ControlInstance.Text) Then ControlInstance.Text = .Text(ControlInstance.Text)
            Catch ex As Exception

            End Try

            ' ContextMenuStrip and ToolStripOverflow hold ToolStripItems rather than child
            ' controls, so their Items are walked instead.
            If ControlInstance.GetType Is GetType(ContextMenuStrip) Then
                ' ContextMenuStrip inherits from ToolStripDropDownMenu which inherits from ToolStrip
                Dim toStrip As ToolStrip = DirectCast(ControlInstance, ToolStrip)
                For Each item As ToolStripItem In toStrip.Items
                    LocalizeToolStripItem(item, LanguageObject)
                Next
            ElseIf ControlInstance.GetType Is GetType(ToolStripOverflow) Then
                ' ToolStrip.Overflow needs special attention...
                Dim toOverflow As ToolStripOverflow = DirectCast(ControlInstance, ToolStripOverflow)
                For Each item As ToolStripItem In toOverflow.Items
                    LocalizeToolStripItem(item, LanguageObject)
                Next
            Else
                Try
                    ' The goal here is to enumerate the controls and treat various types in special ways.
                    For Each ChildControl As Control In ControlInstance.Controls

                        Select Case ChildControl.GetType()

                            Case GetType(SplitContainer)
                                ' Enumerate through children in the containers a level deeper
                                Dim splitterControl As SplitContainer = DirectCast(ChildControl, SplitContainer)
                                LocalizeControls(splitterControl.Panel1, LanguageObject)
                                LocalizeControls(splitterControl.Panel2, LanguageObject)

                            Case GetType(SplitterPanel)
                                ' Descend into controls to set them
                                Dim splitterPanel As SplitterPanel = DirectCast(ChildControl, SplitterPanel)
                                For Each childOfPanel As Control In splitterPanel.Controls
                                    LocalizeControls(childOfPanel, LanguageObject)
                                Next childOfPanel

                            Case GetType(Label)
                                Dim lbl As Label = DirectCast(ChildControl, Label)
                                lbl.Text = .Text(ChildControl.Text)

                                ' Assume that the control might exist inside of another control
                                ' like the case of the BannerView that resides in a panel
                                ' With the BannerView, its label controls must be set per the language file
                                For Each control As Control In lbl.Controls
                                    LocalizeControls(control, LanguageObject)
                                Next

                            Case GetType(TextBox)
                                ' Nothing set

                            Case GetType(TabControl)
                                ' Recursively call child controls
                                Dim tcontrol As TabControl = DirectCast(ChildControl, TabControl)
                                For Each page As Control In tcontrol.Controls
                                    LocalizeControls(page, LanguageObject)
                                Next page

                            Case GetType(TabPage)
                                ' Collect text values for child controls too
                                Dim tpage As TabPage = DirectCast(ChildControl, TabPage)
                                tpage.Text = .Text(tpage.Text)
                                For Each control As Control In tpage.Controls
                                    LocalizeControls(control, LanguageObject)
                                Next control

                            Case GetType(GroupBox)
                                ' Set text on groupbox, and then do the same for all of the child controls
                                Dim gb As GroupBox = DirectCast(ChildControl, GroupBox)
                                gb.Text = .Text(gb.Text)
                                For Each control As Control In gb.Controls
                                    LocalizeControls(control, LanguageObject)
                                Next control

                            Case GetType(Button)
                                Dim gb As Button = DirectCast(ChildControl, Button)
                                gb.Text = .Text(gb.Text)

                                ' Check for other controls - for example, 
                                ' a drop down arrow button in a Win32BasicCommandBar
                                For Each control As Control In gb.Controls
                                    LocalizeControls(control, LanguageObject)
                                Next control

                            Case GetType(TreeView)
                                Dim tree As TreeView = DirectCast(ChildControl, TreeView)
                                For Each control As Control In tree.Controls
                                    LocalizeControls(control, LanguageObject)
                                Next
                                ' The recursive call translates the tree's own Text; its nodes are
                                ' left alone.
                                LocalizeControls(tree, LanguageObject)

                            Case GetType(ListView)
                                Dim listview As ListView = DirectCast(ChildControl, ListView)
                                ' The recursive call translates the list's own Text and any
                                ' children, then the headers are translated here.
                                LocalizeControls(listview, LanguageObject)
                                For Each listviewheader As ColumnHeader In listview.Columns
                                    listviewheader.Text = .Text(listviewheader.Text)
                                Next

                            Case GetType(DataGridView)
                                Dim datagridview As DataGridView = DirectCast(ChildControl, DataGridView)
                                LocalizeControls(CType(datagridview, Control), LanguageObject)
                                For Each column As DataGridViewColumn In datagridview.Columns
                                    column.ToolTipText = .Text(column.ToolTipText)
                                    column.HeaderText = .Text(column.HeaderText)
                                Next

                            Case GetType(MenuStrip)
                                ' Handles the menubar (which suitably is a MenuStrip, not a ContextMenuStrip
                                Dim menustrip As MenuStrip = DirectCast(ChildControl, MenuStrip)
                                For Each menuitem As ToolStripItem In menustrip.Items
                                    LocalizeToolStripItem(menuitem, LanguageObject)
                                Next

                            Case GetType(ToolStrip)
                                Dim oToolstrip As ToolStrip = DirectCast(ChildControl, ToolStrip)
                                For Each itm As ToolStripItem In oToolstrip.Items
                                    LocalizeToolStripItem(itm, LanguageObject)
                                Next

                            Case GetType(StatusStrip)
                                Dim ostatus As StatusStrip = DirectCast(ChildControl, StatusStrip)
                                For Each itm As ToolStripItem In ostatus.Items
                                    LocalizeToolStripItem(itm, LanguageObject)
                                Next

                            Case GetType(HScrollBar)
                                ' Nothing set, no text

                            Case GetType(VScrollBar)
                                ' Nothing set, no text

                        End Select
                    Next ChildControl
                Catch ex As Exception
                    ' Pass
                End Try
            End If
        End With
    End Sub

    ''' <summary>
    ''' Items are matched by exact type, and the first matching branch wins. Combo boxes, text boxes
    ''' and any other types keep their text. Menu items and split buttons recurse into their
    ''' DropDownItems. Buttons also translate their ToolTipText.
    ''' </summary>
    Private Shared Sub LocalizeToolStripItem(ByVal ItemInstance As ToolStripItem, ByVal LanguageObject As Globalization.Language)
        If ItemInstance Is Nothing Then Exit Sub
        With LanguageObject
            Dim ItemType As Type = ItemInstance.GetType()
            ' Localize specific type
            If ItemType Is GetType(ToolStripMenuItem) Then
                Dim toolstripmenuitem As ToolStripMenuItem = DirectCast(ItemInstance, ToolStripMenuItem)
                ' Perform localization
                toolstripmenuitem.Text = .Text(toolstripmenuitem.Text)

                ' Call recursively on submenus
                For Each childItem As ToolStripItem In toolstripmenuitem.DropDownItems
                    LocalizeToolStripItem(childItem, LanguageObject)
                Next

            ElseIf ItemType Is GetType(ToolStripButton) Then
                Dim itemButton As ToolStripButton = DirectCast(ItemInstance, ToolStripButton)
                itemButton.Text = .Text(itemButton.Text)
                itemButton.ToolTipText = .Text(itemButton.ToolTipText)


            ElseIf ItemType Is GetType(ToolStripComboBox) Then
                ' User-filled, may be manually handled

            ElseIf ItemType Is GetType(ToolStripDropDownButton) Then
                Dim itemDropDownButtom As ToolStripDropDownButton = DirectCast(ItemInstance, ToolStripDropDownButton)
                itemDropDownButtom.Text = .Text(itemDropDownButtom.Text)

            ElseIf ItemType Is GetType(ToolStripDropDownItem) Then
                ' Also a ToolStripDropDown
                Dim itemDropDown As ToolStripDropDownItem = DirectCast(ItemInstance, ToolStripDropDownButton)
                itemDropDown.Text = .Text(itemDropDown.Text)

                ' item localized, now recursively call sub-items
                For Each childItem As ToolStripItem In itemDropDown.DropDownItems
                    LocalizeToolStripItem(childItem, LanguageObject)
                Next

            ElseIf ItemType Is GetType(ToolStripLabel) Then
                ' Handles both plain labels and hyperlinks
                Dim itemLabel As ToolStripLabel = DirectCast(ItemInstance, ToolStripLabel)
                itemLabel.Text = .Text(itemLabel.Text)

            ElseIf ItemType Is GetType(ToolStripMenuItem) Then
                Dim itemMenuItem As ToolStripMenuItem = DirectCast(ItemInstance, ToolStripMenuItem)
                itemMenuItem.Text = .Text(itemMenuItem.Text)

                ' item localized, now recursively call sub-items
                For Each childItem As ToolStripItem In itemMenuItem.DropDownItems
                    LocalizeToolStripItem(childItem, LanguageObject)
                Next

            ElseIf ItemType Is GetType(ToolStripProgressBar) Then
                Dim itemProgress As ToolStripProgressBar = DirectCast(ItemInstance, ToolStripProgressBar)
                itemProgress.Text = .Text(itemProgress.Text)

            ElseIf ItemType Is GetType(ToolStripSeparator) Then
                Dim itemSeparator As ToolStripSeparator = DirectCast(ItemInstance, ToolStripSeparator)
                ' Not sure we should actually do this, but since it has a .Text property and is localizable, we'll handle it
                itemSeparator.Text = .Text(itemSeparator.Text)

            ElseIf ItemType Is GetType(ToolStripSplitButton) Then
                Dim itemSplitButton As ToolStripSplitButton = DirectCast(ItemInstance, ToolStripSplitButton)
                itemSplitButton.Text = .Text(itemSplitButton.Text)

                ' item localized, now recursively call sub-items
                For Each childItem As ToolStripItem In itemSplitButton.DropDownItems
                    LocalizeToolStripItem(childItem, LanguageObject)
                Next

            ElseIf ItemType Is GetType(ToolStripStatusLabel) Then
                Dim itemStatusLabel As ToolStripStatusLabel = DirectCast(ItemInstance, ToolStripStatusLabel)
                itemStatusLabel.Text = .Text(itemStatusLabel.Text)

            ElseIf ItemType Is GetType(ToolStripTextBox) Then
                ' Not handled - user entered text

            Else
                ' Catchall

            End If
        End With
    End Sub

#End Region

#Region " Form Settings Management "

    ''' <summary>
    ''' Bit flags meant to be combined with Or and tested with And. All is 15.
    ''' </summary>
    Public Enum FormLoadSettings As Integer
        None = 0
        FormSize = 1
        FormLocation = 2
        FormWindowState = 4
        LoadListViewColumnWidth = 8
        All = FormSize Or FormLocation Or FormWindowState Or LoadListViewColumnWidth
    End Enum

    ''' <summary>
    ''' Applies the stored geometry selected by SettingsToLoad. Errors anywhere in the geometry
    ''' block are swallowed so the dialog still opens. Column widths and BringToFront run afterwards
    ''' in their own Try blocks. None returns at once and skips those as well.
    ''' </summary>
    Private Sub FormSettingsLoad(ByVal SettingsToLoad As FormLoadSettings)
        Dim EvtLogging As New EventLogger
        EvtLogging.ComponentName = SettingKey

        Try
            If SettingsToLoad = FormLoadSettings.None Then
                Exit Sub
            End If

            With GetSettings
                Dim FLeft As Int32 = .FormLocation.X
                Dim FTop As Int32 = .FormLocation.Y
                Dim FWidth As Int32 = .FormSize.Width
                Dim FHeight As Int32 = .FormSize.Height

                EvtLogging.LogEvent(EventLogger.EventSeverity.Information, "Dialog Positions Found:" & vbCrLf & "  Dialog.Left=" & Left.ToString() & vbCrLf & "  Dialog.Top=" & Top.ToString() & vbCrLf & "  Dialog.Width=" & Width.ToString() & vbCrLf & "  Dialog.Height=" & Height.ToString() & vbCrLf & "Desired.Left=" & FLeft.ToString() & vbCrLf & "Desired.Top=" & FTop.ToString() & vbCrLf & "Desired.Width=" & FWidth.ToString() & vbCrLf & "Desired.Height=" & FHeight.ToString(), False)

                ' Load form size
                Dim _size As Size
                If (SettingsToLoad And FormLoadSettings.FormSize) = FormLoadSettings.FormSize Then
                    EvtLogging.LogEvent(EventLogger.EventSeverity.Information, "Using Desired Size", False)
                    _size = New Size(FWidth, FHeight)
                Else
                    EvtLogging.LogEvent(EventLogger.EventSeverity.Information, "Using Dialog Size", False)
                    _size = New Size(Width, Height)
                End If

                Dim _loc As Point = New Point(FLeft, FTop)
                ' Load form location
                If (SettingsToLoad And FormLoadSettings.FormLocation) = FormLoadSettings.FormLocation Then
                    EvtLogging.LogEvent(EventLogger.EventSeverity.Information, "Using Desired Location", False)
                    _loc = New Point(FLeft, FTop)
                Else
                    EvtLogging.LogEvent(EventLogger.EventSeverity.Information, "Using Dialog Location", False)
                    _loc = New Point(Left, Top)
                End If

                ' StartPosition is sometimes set to CenterParent, a feature of Form
                '   It's expected that we position the form ourself more usually.
                EvtLogging.LogEvent(EventLogger.EventSeverity.Information, "Dialog StartPosition=" & StartPosition.[ToString](), False)
                ' CenterParent replaces the chosen location with the centre of Owner, else
                ' ParentForm, else Parent, in that order, using the size picked above. This
                ' happens even when FormLocation was not requested. Example: Owner Left 100 and
                ' Width 800 give xOwn 500, and a 400-wide dialog gets FLeft 300. CInt rounds
                ' halves to even, so 801 / 2 gives 400.
                If Me.StartPosition = FormStartPosition.CenterParent Then
                    EvtLogging.LogEvent(EventLogger.EventSeverity.Information, "Centering to parent", False)
                    If Owner IsNot Nothing Then
                        Dim xOwn As Int32
                        Dim yOwn As Int32

                        EvtLogging.LogEvent(EventLogger.EventSeverity.Information, "Owner is present", False)
                        Try
                            xOwn = Owner.Left + CInt(Owner.Width / 2)
                            yOwn = Owner.Top + CInt(Owner.Height / 2)
                            FLeft = CInt(xOwn - _size.Width / 2)
                            FTop = CInt(yOwn - _size.Height / 2)
                            _loc = New Point(FLeft, FTop)
                            EvtLogging.LogEvent(EventLogger.EventSeverity.Information, "Owner center at " & xOwn.ToString & "," & yOwn.ToString & vbCrLf & "Dialog Position at " & FLeft.ToString & "," & FTop.ToString, False)
                        Catch ex As Exception
                            'Don't worry about it.
                        End Try

                    ElseIf ParentForm IsNot Nothing Then
                        EvtLogging.LogEvent(EventLogger.EventSeverity.Information, "ParentForm is present", False)
                        Dim x As Int32
                        Dim y As Int32

                        ' This lets me position the child form centered in the parent form.
                        Try
                            x = ParentForm.Left + CInt(ParentForm.Width / 2)
                            y = ParentForm.Top + CInt(ParentForm.Height / 2)
                            FLeft = CInt(x - _size.Width / 2)
                            FTop = CInt(y - _size.Height / 2)
                            _loc = New Point(FLeft, FTop)
                            EvtLogging.LogEvent(EventLogger.EventSeverity.Information, "ParentForm center at " & x.ToString & "," & y.ToString & vbCrLf & "Dialog Position at " & FLeft.ToString & "," & FTop.ToString, False)
                        Catch ex As Exception
                            'Don't worry about it.
                        End Try

                    ElseIf Me.Parent IsNot Nothing Then
                        Dim xPar As Int32
                        Dim yPar As Int32

                        EvtLogging.LogEvent(EventLogger.EventSeverity.Information, "Parent is present", False)
                        Try
                            xPar = Parent.Left + CInt(Parent.Width / 2)
                            yPar = Parent.Top + CInt(Parent.Height / 2)
                            FLeft = CInt(xPar - _size.Width / 2)
                            FTop = CInt(yPar - _size.Height / 2)
                            _loc = New Point(FLeft, FTop)
                            EvtLogging.LogEvent(EventLogger.EventSeverity.Information, "Parent center at " & xPar.ToString & "," & yPar.ToString & vbCrLf & "Dialog Position at " & FLeft.ToString & "," & FTop.ToString, False)
                        Catch ex As Exception
                            'Don't worry about it.
                        End Try
                    End If
                End If

                ' The screen is chosen from FLeft/FTop, which hold the stored or centred position
                ' even when _loc fell back to the current one.
                Dim nextFormLocation As New Point(FLeft, FTop)

                ' Determine if the settings we found puts the window on the current 
                ' screen at all.  If it doesn't, search for the closest screen and
                ' use that instead.
                Dim myScreen As Screen = Screen.FromPoint(nextFormLocation)

                If myScreen Is Nothing Then myScreen = Screen.PrimaryScreen

                If ShouldFormBeRelocated(_size, _loc, myScreen) Then
                    ' This call updates the _size and _loc variables by reference to
                    ' be used below to position the window.
                    AdjustCoordinates(_size, _loc, myScreen)
                End If

                EvtLogging.LogEvent(EventLogger.EventSeverity.Information, _
                    "Adjusted dialog attributes:" & vbCrLf & "Width=" & _size.Width.ToString() & vbCrLf & "Height=" & _
                    _size.Height.ToString() & vbCrLf & "Left=" & _loc.X.ToString() & vbCrLf & "Top=" & _loc.Y.ToString(), False)

                Try
                    ' Since the dialog is already open but invisible, we must use size and loc when setting the Me.Size and Me.Location
                    Me.Size = _size
                    Me.Location = _loc
                Catch ex As Exception
                End Try

                EvtLogging.LogEvent(EventLogger.EventSeverity.Information, "Done sizing and positioning dialog", False)

                Try
                    Dim FWinState As FormWindowState

                    ' Load Window State
                    If (SettingsToLoad And FormLoadSettings.FormWindowState) = FormLoadSettings.FormWindowState Then
                        ' Minimized is never restored, so a dialog always reopens normal or
                        ' maximized.
                        FWinState = .FormWindowState
                        If FWinState <> FormWindowState.Minimized Then WindowState = FWinState
                    End If
                Catch ex As Exception
                    ' Continue on with stuff
                End Try

            End With
        Catch ex As Exception
            ' Continue on with stuff
        End Try

        If (SettingsToLoad And FormLoadSettings.LoadListViewColumnWidth) = FormLoadSettings.LoadListViewColumnWidth Then
            Try
                FormSettingsLoadListViewColumnWidths(Me)
            Catch ex As Exception
                ' Pass
            End Try
        End If

        ' Bring the window to the front of the application
        Try
            Me.BringToFront()
        Catch ex As Exception
        End Try

        EvtLogging.Dispose()
    End Sub

    ''' <summary>
    ''' Only the normal state records size and location. Maximized stores just the state, keeping
    ''' the last normal geometry for when the window is restored. Minimized changes nothing. Column
    ''' widths are written to the registry directly here.
    ''' </summary>
    Private Sub FormSettingsSave(ByVal AllowSaveMinimizedWindowState As Boolean)
        With Me

            Try
                Dim settings As My.MySettings = .GetSettings

                If .WindowState = FormWindowState.Normal Then
                    settings.FormSize = .Size
                    settings.FormLocation = .Location
                    settings.FormWindowState = .WindowState
                ElseIf .WindowState = FormWindowState.Maximized Then
                    settings.FormWindowState = .WindowState
                End If
                ' Else: minimized - don't save minimized states
            Catch ex As Exception
                ' Nothing happens.
            End Try

            ' Do our unguarded settings as well.
            Try
                FormSettingsSaveListViewColumnWidths(Me)
            Catch ex As Exception
                'Nothing
            End Try

        End With
    End Sub

    ''' <summary>
    ''' The screen tested is the one Screen.FromPoint finds under the top-left corner, not the one
    ''' passed in. A form that fits that screen is moved only when it leaves the desktop. A larger
    ''' form is also moved when FormVisibleOnScreen rejects it for that screen.
    ''' </summary>
    Private Shared Function ShouldFormBeRelocated(ByVal Size As Size, ByVal Location As Point, ByVal Screen As Screen) As Boolean
        Dim useScreen As Screen = Screen.FromPoint(Location)

        ' Determine if the settings we found puts the window on the current  
        ' screen at all. If it doesn t, search for the closest screen and 
        ' use that instead.
        If (FormFitsOnScreen(Size, useScreen)) Then
            ' Form fits on screen. Make sure it s completely on-screen. 
            ' If it isn t, move it so it is.
            If (Not FormCompletelyLocatedOnDesktop(Size, Location)) Then
                Return True
            End If
        Else
            ' Form doesn t fit on screen. Make sure the TitleBar is on the
            ' current screen. If not, move the form to the closest screen.
            If (Not FormCompletelyLocatedOnDesktop(Size, Location)) Then
                Return True
            ElseIf (Not FormVisibleOnScreen(Size, Location, useScreen)) Then
                Return True
            End If

        End If

        Return False
    End Function

    '''<summary>Returns True if the indicated form would fit on the indicated screen.</summary>
    Private Shared Function FormFitsOnScreen(ByVal Size As Size, ByVal DesiredScreen As Screen) As Boolean
        ' You can t fit on a screen that doesn t exist!

        If (DesiredScreen Is Nothing) Then Return True
        If (Size.Width > DesiredScreen.WorkingArea.Width) Then Return False
        If (Size.Height > DesiredScreen.WorkingArea.Height) Then Return False

        Return True
    End Function

    '''<summary>Returns True if the indicated form is situated completely within the desktop boundaries.</summary>
    Private Shared Function FormCompletelyLocatedOnDesktop(ByVal FormSize As Size, ByVal FormLocation As Point) As Boolean
        Dim rect As New Rectangle
        Dim gotOne As Boolean = False
        For Each screen As Screen In Screen.AllScreens
            If gotOne = False Then
                rect = screen.WorkingArea
                gotOne = True
            Else
                rect = Rectangle.Union(rect, screen.WorkingArea)
            End If
        Next

        Return FormCompletelyLocatedOnScreen(FormSize, FormLocation, rect)
    End Function

    '''<summary>
    '''Returns True if the indicated form is completely within the
    ''' boundaries of the indicated screen.
    ''' </summary>
    Private Shared Function FormCompletelyLocatedOnScreen(ByVal FormSize As Size, ByVal FormLocation As Point, ByVal DesiredRectangle As Rectangle) As Boolean
        If (FormSize.Width > DesiredRectangle.Width) Then Return False
        If (FormSize.Height > DesiredRectangle.Height) Then Return False
        If (FormLocation.X < DesiredRectangle.Left) Then Return False
        If (FormLocation.Y < DesiredRectangle.Top) Then Return False
        If (FormLocation.X + FormSize.Width > DesiredRectangle.Right) Then Return False
        If (FormLocation.Y + FormSize.Height > DesiredRectangle.Bottom) Then Return False
        Return True
    End Function

    '''<summary>Determines if a portion of the form's title bar is visible on the indicated screen.</summary>
    Private Shared Function FormVisibleOnScreen(ByVal FormSize As Size, ByVal FormLocation As Point, ByVal DesiredScreen As Screen) As Boolean
        ' If the screen is null, it cannot be seen, right?
        If (DesiredScreen Is Nothing) Then Return True

        ' Upper left corner - to screen left
        If (FormLocation.X > DesiredScreen.Bounds.Left) Then
            ' Upper left corner - to screen right
            If (FormLocation.X < DesiredScreen.Bounds.Right) Then
                ' Upper left corner - within screen top and bottom
                If (FormLocation.Y > DesiredScreen.Bounds.Top) AndAlso (FormLocation.Y < DesiredScreen.Bounds.Bottom) Then Return True
                Return False
            End If
        End If

        ' Lower right corner - from screen left
        If (FormLocation.X + FormSize.Width > DesiredScreen.Bounds.Left) Then
            ' Lower right corner - from screen right
            If (FormLocation.X + FormSize.Width < DesiredScreen.Bounds.Right) Then
                ' Lower right corner - from screen top
                If (FormLocation.Y + FormSize.Height > DesiredScreen.Bounds.Top) Then
                    ' Lower right corner - from screen bottom
                    If (FormLocation.Y + FormSize.Height < DesiredScreen.Bounds.Bottom) Then Return True
                End If
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Moves the rectangle inside the screen's working area and clips the size, writing back
    ''' through ByRef only when something changed. The left and top edges take priority: if x is
    ''' left of the area it is set to the left edge and the right edge is not checked again.
    ''' Example: with an area from 0 to 1920, x = 1700 and width 400 give r = 2100, so x becomes
    ''' 1520.
    ''' </summary>
    Private Shared Sub AdjustCoordinates(ByRef Size As Size, ByRef Location As Point, ByVal Screen As Screen)
        ' If the screen given doesn't exist, we can't really change the coordinates.
        If (Screen Is Nothing) Then Return

        Dim dirty As Boolean = False
        With Screen
            ' Local values
            Dim x As Int32 = Location.X
            Dim y As Int32 = Location.Y
            Dim nWidth As Int32 = Size.Width
            Dim nHeight As Int32 = Size.Height

            If nHeight > .WorkingArea.Height Then
                nHeight = .WorkingArea.Height
                dirty = True
            End If

            If nWidth > .WorkingArea.Width Then
                nWidth = .WorkingArea.Width
                dirty = True
            End If

            Dim r As Int32 = x + nWidth
            Dim b As Int32 = y + nHeight

            ' Adjust coordinates
            If x < .WorkingArea.Left Then
                x = .WorkingArea.Left
                dirty = True
            ElseIf r > .WorkingArea.Right Then
                x = .WorkingArea.Right - nWidth
                dirty = True
            End If

            If y < .WorkingArea.Top Then
                y = .WorkingArea.Top
                dirty = True
            ElseIf b > .WorkingArea.Bottom Then
                y = .WorkingArea.Bottom - nHeight
                dirty = True
            End If

            If dirty = True Then
                Location.X = x
                Location.Y = y
                Size.Width = nWidth
                Size.Height = nHeight
            End If
        End With
    End Sub

    '''<summary>Returns true if any ListView was found among the child controls.</summary>
    Private Shared Function GetAllListViews(ByVal ThisControl As Control, ByRef ListViews As List(Of ListView)) As Boolean
        Try
            Dim Found As List(Of ListView) = ListViews
            If Found Is Nothing Then
                Found = New List(Of ListView)
            End If

            Dim ListViewType As Type = GetType(ListView)
            For Each Child As Control In ThisControl.Controls
                If Child.GetType Is ListViewType Then
                    Try
                        Dim Lv As ListView = DirectCast(Child, ListView)
                        Found.Add(Lv)
                    Catch ex As Exception
                        ' Continue
                    End Try
                End If

                ' Go deeper and look for more ListView columns
                Try
                    GetAllListViews(Child, Found)
                    ' Continue on with things...
                Catch ex As Exception
                    ' Continue on
                End Try
            Next Child

            If Found.Count = 0 Then
                Return False
            End If

            ListViews = Found
            Return True
        Catch ex As Exception
            ' Pass
        End Try

        Return False
    End Function

    '''<summary>
    '''Save ListView column widths based on the settings name.
    ''' stored in Registry.
    ''' </summary>
    Private Shared Sub FormSettingsSaveListViewColumnWidths(ByVal ThisForm As Form)
        Try
            Dim ListViews As List(Of ListView) = Nothing

            If GetAllListViews(ThisForm, ListViews) = False Then
                Exit Sub
            End If

            For Each Lv As ListView In ListViews
                FormSettingsSaveListViewColumnWidths(ThisForm, Lv)
            Next
        Catch ex As Exception
            ' Pass
        End Try
    End Sub

    ''' <summary>
    ''' Widths are joined in column order with a comma after every column but the last, so three
    ''' columns give 120,80,200. A ListView with no columns writes nothing. ListViews with the same
    ''' Name on one form overwrite each other's value.
    ''' </summary>
    Private Shared Sub FormSettingsSaveListViewColumnWidths(ByVal ThisForm As Form, ByVal List As ListView)
        Try
            Dim ColumnWidthBuffer As String = String.Empty
            For Each ColumnHeader As ColumnHeader In List.Columns
                ColumnWidthBuffer &= CStr(ColumnHeader.Width)
                If ColumnHeader.Index < List.Columns.Count - 1 Then
                    ColumnWidthBuffer &= ","
                End If
            Next

            If String.IsNullOrEmpty(ColumnWidthBuffer) Then
                Exit Sub
            End If

            ' Unlike SettingKey, this uses Name as it stands, with no fallback to the type name.
            ' The load method must build the identical section and key.
            Dim Section As String = "FormSettings\" & ThisForm.ProductName & "." & ThisForm.Name
            Dim Key As String = List.Name & ".ColWidths"

            Registry.SetValue(Of String)(Registry.HiveConstants.CurrentUser, Section, Key, ColumnWidthBuffer)
        Catch ex As Exception
            ' Pass
        End Try
    End Sub

    Private Shared Sub FormSettingsLoadListViewColumnWidths(ByVal ThisForm As Form)
        Try
            Dim ListViews As List(Of ListView) = Nothing

            If GetAllListViews(ThisForm, ListViews) = False Then
                Exit Sub
            End If

            For Each Lv As ListView In ListViews
                FormSettingsLoadListViewColumnWidths(ThisForm, Lv)
            Next
        Catch ex As Exception
            ' Pass
        End Try
    End Sub

    ''' <summary>
    ''' Widths are applied by column Index. If the stored list is shorter than the column count, or
    ''' an entry is not a number, the exception ends the loop. Earlier columns keep their new widths
    ''' and the rest keep their current ones. Extra stored entries are ignored.
    ''' </summary>
    Private Shared Sub FormSettingsLoadListViewColumnWidths(ByVal ThisForm As Form, ByVal List As ListView)
        Try
            Dim Section As String = "FormSettings\" & ThisForm.ProductName & "." & ThisForm.Name
            Dim Key As String = List.Name & ".ColWidths"

            Dim ColumnWidthBuffer As String = Registry.GetValue(Of String)(Registry.HiveConstants.CurrentUser, Section, Key, "")

            If String.IsNullOrEmpty(ColumnWidthBuffer) Then
                Exit Sub
            End If

            Dim ColumnWidthArray() As String = ColumnWidthBuffer.Split(CChar(","))

            For Each ColumnHeader As ColumnHeader In List.Columns
                ColumnHeader.Width = CInt(ColumnWidthArray(ColumnHeader.Index))
            Next
        Catch ex As Exception
            ' Pass
        End Try
    End Sub

    Private Shared Sub ResizeColumns(ByVal ListViewObject As ListView)
        Try
            Dim Counter As Int32

            'using the count proprety get the number of columns in the listview
            Dim iColumnCount As Int32 = ListViewObject.Columns.Count

            'this variable will be used to store the total width of the listview columns
            Dim iColumnWidth As Int32

            'using a For~Loop add the width of all 
            'of the columns together to achieve the total width in pixels they consume
            For Counter = 0 To (iColumnCount - 1)
                iColumnWidth += ListViewObject.Columns(Counter).Width
            Next

            'and again using a For~Loop this time
            'set the column width to a percentage of the lists view width
            For Counter = 0 To (iColumnCount - 1)

                If (ListViewObject.Width > 0) AndAlso (ListViewObject.Columns(Counter).Width > 0) Then
                    Dim fColumnPercentage As Double =
                    CType((ListViewObject.Columns(Counter).Width /
                            iColumnWidth), Double)

                    ListViewObject.Columns(Counter).Width =
                        CInt(ListViewObject.Width * fColumnPercentage)
                End If
            Next

        Catch ex As Exception
            ' Pass
        End Try
    End Sub

#End Region

    Private Class ControlInfo
        Public Left As Boolean
        Public Right As Boolean
        Public Top As Boolean
        Public Bottom As Boolean
        Public LeftOffset As Int32
        Public RightOffset As Int32
        Public TopOffset As Int32
        Public BottomOffset As Int32
        Public ControlItem As Control
    End Class
End Class

End Namespace
