' Translates the texts of Windows Forms forms, controls, menus, tool strips and tooltips through a
' Language object, by walking the control trees and choosing what to change from each control's
' runtime type. It also saves and restores a form's bounds, window state and list view column
' widths under a current-user registry key built from the product name and the form's Name, and
' pulls restored bounds back onto the desktop. Forms can also be rescaled to a size factor, which
' is kept in a SizeFactor property found on the form by reflection. The class keeps no state of
' its own: FormSettingsSave writes what FormSettingsLoad later reads, and FormSizeFactorSet reads
' the form's current factor before it scales.
Imports System.Management
Imports System.Drawing
Imports System.Windows.Forms


Imports BelviMex.Utility

Imports BelviMex.Diagnostics
Imports BelviMex.Globalization

Namespace Forms.Tools
Public Class FormHandler

    ''' <summary>
    ''' Bit flags for FormSettingsLoad. Values combine with Or and are tested with And, so FormSize
    ''' Or LoadListViewColumnWidth is 9 and All is 15. None makes the load return at once without
    ''' touching the form.
    ''' </summary>
    Public Enum FormLoadSettings
        None = 0
        FormSize = 1
        FormLocation = 2
        FormWindowState = 4
        LoadListViewColumnWidth = 8
        All = FormSize Or FormLocation Or FormWindowState Or LoadListViewColumnWidth
    End Enum

#Region " Language Procedures "

    ''' <summary>
    ''' Works in three passes: every control tree through SetControlLanguage, then the form caption,
    ''' then each ToolTip held in a non-public instance field, whose texts are redone for every
    ''' control on the form. Each text goes through Language.Text and the result is written back in
    ''' place.
    ''' </summary>
    Public Shared Sub SetLanguageAwareness(ByVal ParentForm As System.Windows.Forms.Form, ByVal LanguageObject As Language)
        Dim ChildControl As System.Windows.Forms.Control
        Dim ChildFields() As System.Reflection.FieldInfo
        Dim ChildField As System.Reflection.FieldInfo
        Dim ObjValue As Object
        Dim ChildTips As System.Windows.Forms.ToolTip
        Dim TipChild As System.Windows.Forms.Control

        Dim FormLanguage As Language = LanguageObject

        For Each ChildControl In ParentForm.Controls
            SetControlLanguage(ChildControl, FormLanguage)
        Next

        ParentForm.Text = FormLanguage.Text(ParentForm.Text)

        'get the list of tooltips
        ChildFields = ParentForm.GetType().GetFields(System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance)

        'loop through all the possible tooltip objects, including variables that may not be populated
        For Each ChildField In ChildFields
            ' The field type must be ToolTip exactly, so a field declared as a ToolTip subclass is
            ' passed over.
            If ChildField.FieldType Is GetType(System.Windows.Forms.ToolTip) Then
                ' A field holding Nothing is still walked. Each GetToolTip call below then fails
                ' inside its Try, and nothing is changed.
                ObjValue = ChildField.GetValue(ParentForm)
                ChildTips = ObjValue
                'loop through the list of controls
                For Each TipChild In ParentForm.Controls
                    ' Starts from each top-level control; SetToolTipControlLanguage descends into
                    ' the nested ones itself.
                    SetToolTipControlLanguage(ChildTips, ParentForm, TipChild, FormLanguage)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rewrites the tooltip that Tip shows for ControlObject, then does the same for every nested
    ''' control, depth first. Only a non-empty tooltip is passed to Language.Text, so controls
    ''' without one still have none. An error on one control is swallowed, so the walk still goes on
    ''' to its children.
    ''' </summary>
    Public Shared Sub SetToolTipControlLanguage(ByVal Tip As ToolTip, ByVal ParentForm As System.Windows.Forms.Form, ByRef ControlObject As System.Windows.Forms.Control, ByVal LanguageObject As Language)
        Try
            Dim sTip As String = Tip.GetToolTip(ControlObject)
            If Not String.IsNullOrEmpty(sTip) Then
                sTip = LanguageObject.Text(sTip)
                Tip.SetToolTip(ControlObject, sTip)
            End If
        Catch ex As Exception
        End Try

        If (ControlObject.Controls.Count) > 0 Then
            Dim ChildControl As System.Windows.Forms.Control
            For Each ChildControl In ControlObject.Controls
                SetToolTipControlLanguage(Tip, ParentForm, ChildControl, LanguageObject)
            Next
        End If

    End Sub

    ''' <summary>
    ''' The UserControl form of the walk translates every nested control and the control's own Text,
    ''' but does not look for ToolTip fields.
    ''' </summary>
    Public Shared Sub SetLanguageAwareness(ByVal ParentUserControl As System.Windows.Forms.UserControl, ByVal LanguageObject As Language)
        Dim ChildControl As System.Windows.Forms.Control
        Dim FormLanguage As Language = LanguageObject

        For Each ChildControl In ParentUserControl.Controls
            SetControlLanguage(ChildControl, FormLanguage)
        Next

        ParentUserControl.Text = FormLanguage.Text(ParentUserControl.Text)
    End Sub

    ''' <summary>
    ''' Depth-first walk of a drop-down menu: the item's own text, then each child's text, then each
    ''' child treated as a root in its own call.
    ''' </summary>
    Private Shared Sub SetMenuLanguageRecurse(ByVal MenuItem As System.Windows.Forms.ToolStripDropDownItem, ByVal LanguageObject As Language)

        MenuItem.Text = LanguageObject.Text(MenuItem.Text)

        For X As Integer = 0 To MenuItem.DropDownItems.Count - 1
            MenuItem.DropDownItems(X).Text = LanguageObject.Text(MenuItem.DropDownItems(X).Text)
            Try
                ' Items that are not drop-down items, such as separators, make this cast throw.
                ' The empty Catch skips them, and the loop goes on to the next sibling.
                Dim oTempMenu As ToolStripDropDownItem = DirectCast(MenuItem.DropDownItems(X), System.Windows.Forms.ToolStripDropDownItem)
                SetMenuLanguageRecurse(oTempMenu, LanguageObject)
            Catch ex As Exception
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Localizes one control, then all of its nested controls whatever its type. The branch is
    ''' chosen by the exact runtime type name, so a subclass of ComboBox or ListView falls to the
    ''' default case and only its Text is translated. TreeView, TextBox and DateTimePicker are left
    ''' untouched. Any error in the switch is swallowed, and the child walk below still runs.
    ''' </summary>
    Public Shared Sub SetControlLanguage(ByRef ControlObject As System.Windows.Forms.Control, ByVal LanguageObject As Language)
        Dim FormLanguage As Language = LanguageObject
        Dim sValue As String

        Try
            Select Case ControlObject.GetType.ToString
                Case "System.Windows.Forms.ComboBox"
                    Dim newObject As System.Windows.Forms.ComboBox = CType(ControlObject, System.Windows.Forms.ComboBox)
                    For X As Integer = 0 To newObject.Items.Count - 1
                        ' Each item is converted to a String on read, so it is replaced by its
                        ' translated String, not by the original object. An item that cannot be
                        ' converted throws, and the outer Try stops the remaining items.
                        sValue = newObject.Items.Item(X)
                        newObject.Items.Item(X) = FormLanguage.Text(sValue)
                    Next
                ' Only the column header texts change here; the ListView's own Text and its items
                ' are not passed through.
                Case "System.Windows.Forms.ListView"
                    Dim newObject As System.Windows.Forms.ListView = CType(ControlObject, System.Windows.Forms.ListView)
                    For Each oHeader As System.Windows.Forms.ColumnHeader In newObject.Columns
                        sValue = oHeader.Text
                        oHeader.Text = FormLanguage.Text(sValue)
                    Next
                Case "System.Windows.Forms.TreeView"
                Case "System.Windows.Forms.TextBox"
                ' Either the type name given as text or the name of the Header type selects this
                ' branch. Header and SubHeader are translated one after the other.
                Case "BelviMex.Shared.ctlHeader", GetType(BelviMex.Forms.Controls.Header).ToString
                    Dim newObject As BelviMex.Forms.Controls.Header = CType(ControlObject, BelviMex.Forms.Controls.Header)
                    sValue = newObject.Header
                    newObject.Header = FormLanguage.Text(sValue)
                    sValue = newObject.SubHeader
                    newObject.SubHeader = FormLanguage.Text(sValue)

                Case "System.Windows.Forms.MenuStrip"
                    Dim oMenuStrip As MenuStrip = DirectCast(ControlObject, System.Windows.Forms.MenuStrip)
                    For X As Integer = 0 To oMenuStrip.Items.Count - 1
                        ' Each top-level item is cast to ToolStripMenuItem. An item of another
                        ' type throws, the outer Try ends the switch, and the remaining items keep
                        ' their text, though the nested-control pass below still runs.
                        Dim oMenuItem As ToolStripMenuItem = DirectCast(oMenuStrip.Items(X), System.Windows.Forms.ToolStripMenuItem)
                        Dim sButtonText As String = oMenuItem.Text
                        oMenuItem.Text = FormLanguage.Text(sButtonText)

                        For A As Integer = 0 To oMenuItem.DropDownItems.Count - 1
                            sButtonText = oMenuItem.DropDownItems(A).Text
                            oMenuItem.DropDownItems(A).Text = FormLanguage.Text(sButtonText)
                            ' Only an item whose translated text is not empty is walked any
                            ' further.
                            If Not oMenuItem.DropDownItems(A).Text = "" Then
                                Try
                                    Dim oTempMenu As ToolStripDropDownItem = DirectCast(oMenuItem.DropDownItems(A), System.Windows.Forms.ToolStripDropDownItem)
                                    SetMenuLanguageRecurse(oTempMenu, FormLanguage)
                                Catch ex As Exception
                                End Try
                            End If
                        Next
                    Next
                ' Tool strips and status strips hand each item to LocalizeToolStripItem, which
                ' chooses what to translate by the item's exact type.
                Case "System.Windows.Forms.ToolStrip"
                    With DirectCast(ControlObject, ToolStrip)
                        For Each oItem As ToolStripItem In .Items
                            LocalizeToolStripItem(oItem, FormLanguage)
                        Next
                    End With

                Case "System.Windows.Forms.StatusStrip"
                    With DirectCast(ControlObject, StatusStrip)
                        For Each oItem As ToolStripItem In .Items
                            LocalizeToolStripItem(oItem, FormLanguage)
                        Next
                    End With

                ' The grid's own Text and its child controls go through LocalizeControls. Column
                ' tooltips and header texts are then translated here.
                Case "System.Windows.Forms.DataGridView"
                    Dim currentGrid As DataGridView = DirectCast(ControlObject, DataGridView)
                    LocalizeControls(currentGrid, FormLanguage)

                    For Each oColumn As DataGridViewColumn In currentGrid.Columns
                        oColumn.ToolTipText = FormLanguage.Text(oColumn.ToolTipText)
                        oColumn.HeaderText = FormLanguage.Text(oColumn.HeaderText)
                    Next

                Case "System.Windows.Forms.DateTimePicker"
                ' Every other type, including Label, Button, GroupBox and any subclass of the
                ' types above, has only its Text translated. It runs in its own Try, so a failing
                ' setter does not end the pass.
                Case Else
                    Try
                        sValue = ControlObject.Text
                        ControlObject.Text = FormLanguage.Text(sValue)
                    Catch ex As Exception
                    End Try
            End Select
        Catch ex As Exception

        End Try

        ' Runs for every control, including those handled above, so containers such as panels and
        ' group boxes have all their nested controls localized.
        If (ControlObject.Controls.Count) > 0 Then
            Dim ChildControl As System.Windows.Forms.Control
            For Each ChildControl In ControlObject.Controls
                SetControlLanguage(ChildControl, FormLanguage)
            Next
        End If
    End Sub

    ''' <summary>
    ''' A context menu strip is not reached by walking a form's Controls, so it has this separate
    ''' entry point. Only items whose exact type is ToolStripMenuItem are handled, with their
    ''' drop-downs walked as in the MenuStrip branch; any other item keeps its text.
    ''' </summary>
    Public Shared Sub SetContextMenuStrip(ByRef MenuStrip As System.Windows.Forms.ContextMenuStrip, ByVal LanguageObject As Language)
        For X As Integer = 0 To MenuStrip.Items.Count - 1

            If MenuStrip.Items(X).GetType.ToString = "System.Windows.Forms.ToolStripMenuItem" Then
                Try

                    Dim oMenuItem As ToolStripMenuItem = DirectCast(MenuStrip.Items(X), System.Windows.Forms.ToolStripMenuItem)
                    oMenuItem.Text = LanguageObject.Text(oMenuItem.Text)

                    For A As Integer = 0 To oMenuItem.DropDownItems.Count - 1
                        oMenuItem.DropDownItems(A).Text = LanguageObject.Text(oMenuItem.DropDownItems(A).Text)
                        If Not oMenuItem.DropDownItems(A).Text = "" Then
                            Try
                                Dim oTempMenu As ToolStripDropDownItem = DirectCast(oMenuItem.DropDownItems(A), System.Windows.Forms.ToolStripDropDownItem)
                                SetMenuLanguageRecurse(oTempMenu, LanguageObject)
                            Catch ex As Exception
                            End Try
                        End If
                    Next

                Catch ex As Exception
                End Try

            End If

        Next
    End Sub
    ''' <summary>
    ''' Type-driven walk used for a grid's contents and, recursively, for its own containers. It
    ''' translates the control's own non-empty Text, then either the items of a ContextMenuStrip or
    ''' ToolStripOverflow, or the direct children by exact type. A child whose type is not listed,
    ''' such as a Panel or CheckBox, is skipped together with everything inside it.
    ''' </summary>
    Private Shared Sub LocalizeControls(ByVal ControlInstance As System.Windows.Forms.Control, ByVal LanguageObject As Language)

        'Return if ControlInstance is nothing
        If ControlInstance Is Nothing Then
            Exit Sub
        End If

        Dim currentLanguage As BelviMex.Globalization.Language = LanguageObject

        Try
            ' Empty text is left alone rather than being passed to Language.Text.
            If Not String.IsNullOrEmpty(ControlInstance.Text) Then
                ControlInstance.Text = currentLanguage.Text(ControlInstance.Text)
            End If
        Catch ex As Exception
        End Try

        ' Exact type comparison: a class derived from ContextMenuStrip takes the child-control
        ' path instead.
        If ControlInstance.GetType Is GetType(System.Windows.Forms.ContextMenuStrip) Then

            With DirectCast(ControlInstance, ToolStrip)
                For Each oItem As ToolStripItem In .Items
                    LocalizeToolStripItem(oItem, LanguageObject)
                Next
            End With

        ElseIf ControlInstance.GetType Is GetType(System.Windows.Forms.ToolStripOverflow) Then
            With DirectCast(ControlInstance, ToolStripOverflow)
                For Each oItem As ToolStripItem In .Items
                    LocalizeToolStripItem(oItem, LanguageObject)
                Next
            End With

        Else


            Try
                ' All children share this one Try, so an exception on one child stops the loop for
                ' its remaining siblings.
                For Each ChildControl As System.Windows.Forms.Control In ControlInstance.Controls
                    Dim controlType As Type = ChildControl.GetType

                    Select Case controlType
                        ' Each panel goes back through LocalizeControls, which translates the
                        ' panel's Text and then its children.
                        Case GetType(System.Windows.Forms.SplitContainer)
                            With DirectCast(ChildControl, SplitContainer)
                                LocalizeControls(.Panel1, LanguageObject)
                                LocalizeControls(.Panel2, LanguageObject)
                            End With

                        Case GetType(System.Windows.Forms.SplitterPanel)
                            With DirectCast(ChildControl, SplitterPanel)
                                For Each ChildChildControl As System.Windows.Forms.Control In .Controls
                                    LocalizeControls(ChildChildControl, LanguageObject)
                                Next
                            End With

                        Case GetType(System.Windows.Forms.Label)
                            With DirectCast(ChildControl, System.Windows.Forms.Label)
                                .Text = currentLanguage.Text(ChildControl.Text)

                                For Each ChildChildControl As System.Windows.Forms.Control In .Controls
                                    LocalizeControls(ChildChildControl, LanguageObject)
                                Next
                            End With

                        Case GetType(System.Windows.Forms.TextBox)
                        ' A TabControl's pages are its child controls. Each TabPage is handed to
                        ' LocalizeControls, which translates its caption if non-empty and walks
                        ' its contents.
                        Case GetType(System.Windows.Forms.TabControl)
                            With DirectCast(ChildControl, System.Windows.Forms.TabControl)
                                For Each ChildChildControl As System.Windows.Forms.Control In .Controls
                                    LocalizeControls(ChildChildControl, LanguageObject)
                                Next
                            End With

                        ' Reached when LocalizeControls is given a TabControl directly, because
                        ' its pages then come up here as children.
                        Case GetType(System.Windows.Forms.TabPage)
                            With DirectCast(ChildControl, System.Windows.Forms.TabPage)
                                .Text = currentLanguage.Text(.Text)
                                For Each ChildChildControl As System.Windows.Forms.Control In .Controls
                                    LocalizeControls(ChildChildControl, LanguageObject)
                                Next
                            End With

                        Case GetType(System.Windows.Forms.GroupBox)
                            With DirectCast(ChildControl, System.Windows.Forms.GroupBox)
                                .Text = currentLanguage.Text(.Text)
                                For Each ChildChildControl As System.Windows.Forms.Control In .Controls
                                    LocalizeControls(ChildChildControl, LanguageObject)
                                Next
                            End With

                        Case GetType(System.Windows.Forms.Button)
                            With DirectCast(ChildControl, System.Windows.Forms.Button)
                                .Text = currentLanguage.Text(.Text)
                                For Each ChildChildControl As System.Windows.Forms.Control In .Controls
                                    LocalizeControls(ChildChildControl, LanguageObject)
                                Next
                            End With

                        ' The TreeView's children are walked, then the TreeView itself goes
                        ' through LocalizeControls for its own Text. Node texts are never
                        ' translated.
                        Case GetType(System.Windows.Forms.TreeView)
                            With DirectCast(ChildControl, System.Windows.Forms.TreeView)
                                For Each ChildChildControl As System.Windows.Forms.Control In .Controls
                                    LocalizeControls(ChildChildControl, LanguageObject)
                                Next
                            End With
                            LocalizeControls(DirectCast(ChildControl, System.Windows.Forms.TreeView), LanguageObject)
                        ' A ListView gets its own Text and children through LocalizeControls, then
                        ' each column header text.
                        Case GetType(System.Windows.Forms.ListView)
                            With DirectCast(ChildControl, System.Windows.Forms.ListView)
                                LocalizeControls(ChildControl, LanguageObject)
                                For Each oColumn As System.Windows.Forms.ColumnHeader In .Columns
                                    oColumn.Text = currentLanguage.Text(oColumn.Text)
                                Next
                            End With

                        Case GetType(System.Windows.Forms.DataGridView)
                            With DirectCast(ChildControl, DataGridView)
                                LocalizeControls(ChildControl, LanguageObject)
                                For Each oColumn As DataGridViewColumn In .Columns
                                    oColumn.ToolTipText = currentLanguage.Text(oColumn.ToolTipText)
                                    oColumn.HeaderText = currentLanguage.Text(oColumn.HeaderText)
                                Next
                            End With

                        ' Menu, tool and status strips are matched by exact type, so each branch
                        ' reaches only that class. All three pass their items to
                        ' LocalizeToolStripItem.
                        Case GetType(System.Windows.Forms.MenuStrip)
                            With DirectCast(ChildControl, MenuStrip)
                                For Each oItem As ToolStripItem In .Items
                                    LocalizeToolStripItem(oItem, LanguageObject)
                                Next
                            End With
                        Case GetType(System.Windows.Forms.ToolStrip)
                            With DirectCast(ChildControl, ToolStrip)
                                For Each oItem As ToolStripItem In .Items
                                    LocalizeToolStripItem(oItem, LanguageObject)
                                Next
                            End With
                        Case GetType(System.Windows.Forms.StatusStrip)
                            With DirectCast(ChildControl, StatusStrip)
                                For Each oItem As ToolStripItem In .Items
                                    LocalizeToolStripItem(oItem, LanguageObject)
                                Next
                            End With
                        ' Scroll bars, such as those inside a DataGridView, carry no text and are
                        ' passed over, as is every type not listed.
                        Case GetType(System.Windows.Forms.HScrollBar)
                        Case GetType(System.Windows.Forms.VScrollBar)
                    End Select
                Next
            Catch ex As Exception
            End Try

        End If

    End Sub
    ''' <summary>
    ''' Localizes one tool strip item chosen by its exact runtime type. Menu items and split buttons
    ''' are translated and their drop-down items walked depth first. Buttons get text and tooltip,
    ''' while drop-down buttons, labels, status labels, progress bars and separators get text only.
    ''' Combo boxes, text boxes and any other item type are left as they are.
    ''' </summary>
    Private Shared Sub LocalizeToolStripItem(ByVal ItemInstance As System.Windows.Forms.ToolStripItem, ByVal LanguageObject As Language)

        'Return if ControlInstance is nothing
        If ItemInstance Is Nothing Then
            Exit Sub
        End If

        Dim currentLanguage As BelviMex.Globalization.Language = LanguageObject
        Dim controlType As Type = ItemInstance.GetType

        Select Case controlType
            Case GetType(System.Windows.Forms.ToolStripMenuItem)
                With DirectCast(ItemInstance, System.Windows.Forms.ToolStripMenuItem)
                    .Text = currentLanguage.Text(.Text)

                    ' Recursion goes through the same type switch, so nested items of any listed
                    ' kind are handled at any depth.
                    For Each ChildChildControl As System.Windows.Forms.ToolStripItem In .DropDownItems
                        LocalizeToolStripItem(ChildChildControl, currentLanguage)
                    Next

                End With

            ' Both the visible text and ToolTipText are passed through Language.Text.
            Case GetType(ToolStripButton)
                With DirectCast(ItemInstance, System.Windows.Forms.ToolStripButton)
                    .Text = currentLanguage.Text(.Text)
                    .ToolTipText = currentLanguage.Text(.ToolTipText)
                End With

            Case GetType(System.Windows.Forms.ToolStripComboBox)

            ' Only the button's own text is translated; its drop-down items are not visited here.
            Case GetType(System.Windows.Forms.ToolStripDropDownButton)
                With DirectCast(ItemInstance, System.Windows.Forms.ToolStripDropDownButton)
                    .Text = currentLanguage.Text(.Text)

                End With

            Case GetType(System.Windows.Forms.ToolStripDropDownItem)
                With DirectCast(ItemInstance, System.Windows.Forms.ToolStripDropDownButton)
                    .Text = currentLanguage.Text(.Text)

                    For Each ChildChildControl As System.Windows.Forms.ToolStripItem In .DropDownItems
                        LocalizeToolStripItem(ChildChildControl, currentLanguage)
                    Next

                End With

            Case GetType(ToolStripLabel)
                With DirectCast(ItemInstance, ToolStripLabel)
                    .Text = currentLanguage.Text(.Text)

                End With



            Case GetType(ToolStripMenuItem)
                With DirectCast(ItemInstance, System.Windows.Forms.ToolStripMenuItem)
                    .Text = currentLanguage.Text(.Text)

                    For Each ChildChildControl As System.Windows.Forms.ToolStripItem In .DropDownItems
                        LocalizeToolStripItem(ChildChildControl, currentLanguage)
                    Next

                End With

            Case GetType(System.Windows.Forms.ToolStripProgressBar)
                With DirectCast(ItemInstance, System.Windows.Forms.ToolStripProgressBar)
                    .Text = currentLanguage.Text(.Text)
                End With

            Case GetType(System.Windows.Forms.ToolStripSeparator)
                With DirectCast(ItemInstance, System.Windows.Forms.ToolStripSeparator)
                    .Text = currentLanguage.Text(.Text)
                End With

            ' A split button is treated like a menu item: its text first, then every item in its
            ' drop-down.
            Case GetType(System.Windows.Forms.ToolStripSplitButton)
                With DirectCast(ItemInstance, System.Windows.Forms.ToolStripSplitButton)
                    .Text = currentLanguage.Text(.Text)

                    For Each ChildChildControl As System.Windows.Forms.ToolStripItem In .DropDownItems
                        LocalizeToolStripItem(ChildChildControl, currentLanguage)
                    Next

                End With

            ' ToolStripStatusLabel derives from ToolStripLabel, but the exact-type match sends it
            ' here rather than to the label case.
            Case GetType(System.Windows.Forms.ToolStripStatusLabel)
                With DirectCast(ItemInstance, System.Windows.Forms.ToolStripStatusLabel)
                    .Text = currentLanguage.Text(.Text)
                End With

            Case GetType(System.Windows.Forms.ToolStripTextBox)
        End Select

    End Sub

#End Region

#Region "Form Size and Location Procedures"

    ''' <summary>
    ''' Restores the size and location of the informed form from the Windows Registry
    ''' </summary>
    ''' <param name="ThisForm">The form that should be initialized</param>
    Public Shared Sub FormSettingsLoad(ByVal ThisForm As System.Windows.Forms.Form, ByVal SettingsToLoad As FormLoadSettings)

        ' Restores the form in a fixed order: read the four stored values, choose size and
        ' location from the flags, optionally centre, pull the result back onto the desktop, apply
        ' it, then window state and list view widths. Every step logs through one EventLogger,
        ' which is disposed on each way out.
        Dim oEventLogger As New BelviMex.Diagnostics.EventLogger
        oEventLogger.ComponentName = "Core\FormHandler"

        Try
            ' Both early exits dispose the logger before leaving, since the Dispose at the end is
            ' not reached from here.
            If SettingsToLoad = FormLoadSettings.None Then oEventLogger.Dispose() : Exit Sub
            If ThisForm Is Nothing Then oEventLogger.Dispose() : Exit Sub

            Dim RegistryKey As String
            ' The key is shared with FormSettingsSave and the column-width methods: FormSettings\
            ' followed by the product name, a dot and the form's Name. Two forms with the same
            ' Name in one product read and write the same values.
            RegistryKey = "FormSettings\" & ThisForm.ProductName & "." & ThisForm.Name

            Dim iLeft As Integer = 0
            Dim iTop As Integer = 0
            Dim iWidth As Integer = 0
            Dim iHeight As Integer = 0

            ' All four stored values are read whatever the flags say; the flags only decide below
            ' which of them are used.
            iLeft = Registry.GetValue(Of Integer)(Registry.HiveConstants.CurrentUser, _
                        RegistryKey, "Left", ThisForm.Left)

            iTop = Registry.GetValue(Of Integer)(Registry.HiveConstants.CurrentUser, _
                        RegistryKey, "Top", ThisForm.Top)

            iWidth = Registry.GetValue(Of Integer)(Registry.HiveConstants.CurrentUser, _
                        RegistryKey, "Width", ThisForm.Width)

            iHeight = Registry.GetValue(Of Integer)(Registry.HiveConstants.CurrentUser, _
                        RegistryKey, "Height", ThisForm.Height)

            ' Logs the form's current bounds next to the stored ones, before any choice is made.
            oEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                   "Dialog Positions Found:" & vbCrLf & _
                                   "  Dialog.Left=" & ThisForm.Left.ToString & vbCrLf & _
                                   "  Dialog.Top=" & ThisForm.Top.ToString & vbCrLf & _
                                   "  Dialog.Width=" & ThisForm.Width.ToString & vbCrLf & _
                                   "  Dialog.Height=" & ThisForm.Height.ToString & vbCrLf & _
                                   "Desired.Left=" & iLeft.ToString & vbCrLf & _
                                   "Desired.Top=" & iTop.ToString & vbCrLf & _
                                   "Desired.Width=" & iWidth.ToString & vbCrLf & _
                                   "Desired.Height=" & iHeight.ToString, False)

            Dim oFormSize As Size
            ' With FormSize off, the current size is kept, yet it is still checked below against
            ' the screen and may be shrunk.
            If (SettingsToLoad And FormLoadSettings.FormSize) = FormLoadSettings.FormSize Then
                oEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Using Desired Size", False)
                oFormSize = New Size(iWidth, iHeight)
            Else
                oEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Using Dialog Size", False)
                oFormSize = New Size(ThisForm.Width, ThisForm.Height)
            End If

            Dim oFormLocation As Point
            oFormLocation = New Point(iLeft, iTop)
            ' Without FormLocation, the current position is kept. This also lets the centering
            ' step below apply to Manual and WindowsDefaultLocation forms.
            If (SettingsToLoad And FormLoadSettings.FormLocation) = FormLoadSettings.FormLocation Then
                oEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Using Desired Location", False)
                oFormLocation = New Point(iLeft, iTop)
            Else
                oEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Using Dialog Location", False)
                oFormLocation = New Point(ThisForm.Left, ThisForm.Top)
            End If

            oEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                        "Dialog StartPosition=" & ThisForm.StartPosition.ToString(), False)

            Dim iCenterLeft As Integer
            Dim iCenterTop As Integer

            ' Centering runs for CenterParent, and for WindowsDefaultLocation and Manual start
            ' positions when no stored location was requested. For CenterParent it replaces the
            ' location chosen above, including a stored one. The first present of
            ' Owner, ParentForm and Parent is used. Example: an owner at (100,50) sized 800x600
            ' has its centre at (500,350), so a 400x300 form goes to (300,200).
            If ThisForm.StartPosition = FormStartPosition.CenterParent _
            Or ((ThisForm.StartPosition = FormStartPosition.WindowsDefaultLocation _
            Or ThisForm.StartPosition = FormStartPosition.Manual) _
            AndAlso (SettingsToLoad And FormLoadSettings.FormLocation) <> FormLoadSettings.FormLocation) Then

                oEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Centering to parent", False)

                ' Setup a default location in the center of the owner form.
                If ThisForm.Owner IsNot Nothing Then
                    oEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Owner is present", False)

                    Try
                        ' The division gives a Double, which CInt rounds to even: an owner 401
                        ' wide gives 200, not 201.
                        iCenterLeft = ThisForm.Owner.Left + CInt(ThisForm.Owner.Width / 2)
                        iCenterTop = ThisForm.Owner.Top + CInt(ThisForm.Owner.Height / 2)
                        ' The Double result is narrowed the same way on assignment: a centre of
                        ' 500 minus 401/2 is 299.5, stored as 300.
                        iLeft = iCenterLeft - (oFormSize.Width / 2)
                        iTop = iCenterTop - (oFormSize.Height / 2)

                        oFormLocation = New Point(iLeft, iTop)
                        oEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                              "Owner center at " & iCenterLeft.ToString & "," & iCenterTop.ToString & vbCrLf & _
                                              "Dialog Position at " & iLeft.ToString & "," & iTop.ToString, False)
                    Catch ex As Exception

                    End Try
                ElseIf ThisForm.ParentForm IsNot Nothing Then
                    oEventLogger.LogEvent(EventLogger.EventSeverity.Information, "ParentForm is present", False)

                    Try
                        iCenterLeft = ThisForm.ParentForm.Left + CInt(ThisForm.ParentForm.Width / 2)
                        iCenterTop = ThisForm.ParentForm.Top + CInt(ThisForm.ParentForm.Height / 2)
                        iLeft = iCenterLeft - (oFormSize.Width / 2)
                        iTop = iCenterTop - (oFormSize.Height / 2)

                        oFormLocation = New Point(iLeft, iTop)
                        oEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                              "ParentForm center at " & iCenterLeft.ToString & "," & iCenterTop.ToString & vbCrLf & _
                                              "Dialog Position at " & iLeft.ToString & "," & iTop.ToString, False)
                    Catch ex As Exception

                    End Try
                ElseIf ThisForm.Parent IsNot Nothing Then
                    oEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Parent is present", False)

                    Try
                        iCenterLeft = ThisForm.Parent.Left + CInt(ThisForm.Parent.Width / 2)
                        iCenterTop = ThisForm.Parent.Top + CInt(ThisForm.Parent.Height / 2)
                        iLeft = iCenterLeft - (oFormSize.Width / 2)
                        iTop = iCenterTop - (oFormSize.Height / 2)

                        oFormLocation = New Point(iLeft, iTop)
                        oEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                              "Parent center at " & iCenterLeft.ToString & "," & iCenterTop.ToString & vbCrLf & _
                                              "Dialog Position at " & iLeft.ToString & "," & iTop.ToString, False)

                    Catch ex As Exception

                    End Try
                End If
            End If


            ' The screen is picked from the location chosen above. That is the centred point when
            ' centering ran.
            Dim oFormLoc As New Point(oFormLocation.X, oFormLocation.Y)
            ' Screen.FromPoint returns the screen holding the top-left corner, or the nearest
            ' screen when the point lies off every screen.
            Dim oScreen As Screen = Screen.FromPoint(oFormLoc)
            ' AdjustCoordinates takes both structures ByRef, so its changes flow back into
            ' oFormSize and oFormLocation before they are applied below.
            If ShouldFormBeRelocated(oFormSize, oFormLocation, oScreen) Then
                AdjustCoordinates(oFormSize, oFormLocation, oScreen)
            End If

            oEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                   "Adjusted dialog attributes:" & vbCrLf & _
                                   "Width=" & oFormSize.Width.ToString & vbCrLf & _
                                   "Height=" & oFormSize.Height.ToString & vbCrLf & _
                                   "Left=" & oFormLocation.X.ToString & vbCrLf & _
                                   "Top=" & oFormLocation.Y.ToString, False)

            Try
                ' Size is set before Location. A failure stops this pair and is ignored, so the
                ' form may end up with the new size but its old position.
                ThisForm.Size = oFormSize
                ThisForm.Location = oFormLocation
            Catch ex As Exception

            End Try
            oEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                                    "Done sizing and positiong dialog", False)

            Try
                ' Window state is applied after the bounds, so a form restored as Maximized keeps
                ' the bounds just set as the ones it returns to when restored.
                If (SettingsToLoad And FormLoadSettings.FormWindowState) = FormLoadSettings.FormWindowState Then
                    Dim iValue As FormWindowState = Registry.GetValue(Of FormWindowState)(Registry.HiveConstants.CurrentUser, _
                                RegistryKey, "WindowState", FormWindowState.Normal)

                    ThisForm.WindowState = iValue
                End If
            Catch ex As Exception
            End Try

        Catch ex As Exception

        End Try

        ' This sits outside the main Try, so column widths are still loaded when restoring the
        ' bounds failed.
        If (SettingsToLoad And FormLoadSettings.LoadListViewColumnWidth) = FormLoadSettings.LoadListViewColumnWidth Then
            Try
                FormSettingsLoadListViewColumnWidths(ThisForm)
            Catch ex As Exception
            End Try
        End If

        Try
            ' Raised to the front even when nothing above could be applied.
            ThisForm.BringToFront()
        Catch ex As Exception
        End Try

        oEventLogger.Dispose()

    End Sub
    ''' <summary>
    ''' Default load: stored size and list view column widths only. Location and window state are
    ''' not restored, so a Manual or WindowsDefaultLocation form goes through the centering step.
    ''' </summary>
    Public Shared Sub FormSettingsLoad(ByVal ThisForm As System.Windows.Forms.Form)
        FormSettingsLoad(ThisForm, FormLoadSettings.FormSize Or FormLoadSettings.LoadListViewColumnWidth)
    End Sub
    ''' <summary>
    ''' Writes bounds and window state under the key FormSettingsLoad reads, then the widths of
    ''' every list view found on the form. A failure while writing the bounds does not stop the
    ''' column widths from being saved.
    ''' </summary>
    Public Shared Sub FormSettingsSave(ByVal ThisForm As System.Windows.Forms.Form, ByVal AllowSaveMinimizedWindowState As Boolean)

        ' Nothing is written for a missing form, not even column widths.
        If ThisForm Is Nothing Then Exit Sub

        Dim RegistryKey As String
        RegistryKey = "FormSettings\" & ThisForm.ProductName & "." & ThisForm.Name

        Try
            Dim oBounds As Rectangle = ThisForm.Bounds
            If ThisForm.WindowState <> FormWindowState.Normal Then oBounds = ThisForm.RestoreBounds
            Registry.SetValue(Of Integer)(Registry.HiveConstants.CurrentUser, RegistryKey, _
                        "Width", oBounds.Width)
            Registry.SetValue(Of Integer)(Registry.HiveConstants.CurrentUser, RegistryKey, _
                        "Height", oBounds.Height)
            Registry.SetValue(Of Integer)(Registry.HiveConstants.CurrentUser, RegistryKey, _
                        "Top", oBounds.Top)
            Registry.SetValue(Of Integer)(Registry.HiveConstants.CurrentUser, RegistryKey, _
                        "Left", oBounds.Left)

            Dim oWindowState As FormWindowState = ThisForm.WindowState

            ' Minimized is stored as Normal unless allowed, so the form does not reopen minimized.
            ' Left, Top, Width and Height above are the normal-state bounds, whatever the
            ' state.
            If Not AllowSaveMinimizedWindowState AndAlso oWindowState = FormWindowState.Minimized Then
                oWindowState = FormWindowState.Normal
            End If

            Registry.SetValue(Of FormWindowState)(Registry.HiveConstants.CurrentUser, RegistryKey, _
                        "WindowState", oWindowState)
        Catch ex As System.Exception
        End Try

        Try
            FormSettingsSaveListViewColumnWidths(ThisForm)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Default save: a minimized form is recorded as Normal.
    ''' </summary>
    Public Shared Sub FormSettingsSave(ByVal ThisForm As System.Windows.Forms.Form)
        FormSettingsSave(ThisForm, False)
    End Sub

    ''' <summary>
    ''' Holder pairing a control with a flag and an integer offset for each of its four edges.
    ''' </summary>
    Private Class ControlInfo
        Public Left As Boolean
        Public Right As Boolean
        Public Top As Boolean
        Public Bottom As Boolean
        Public LeftOffset As Integer
        Public RightOffset As Integer
        Public TopOffset As Integer
        Public BottomOffset As Integer
        Public ControlItem As Control
    End Class

    ''' <summary>
    ''' Orders controls in reading order: by Location.Y, then by Location.X on a tie. Example: a
    ''' control at (200,10) comes before one at (5,40), and (5,40) comes before (50,40).
    ''' </summary>
    Private Class ControlComparer
        Implements IComparer(Of Control)

        Public Function Compare(ByVal oFirst As Control, ByVal oSecond As Control) As Integer Implements System.Collections.Generic.IComparer(Of System.Windows.Forms.Control).Compare
            If oFirst.Location.Y > oSecond.Location.Y Then Return 1
            If oFirst.Location.Y = oSecond.Location.Y Then
                If oFirst.Location.X > oSecond.Location.X Then Return 1
                If oFirst.Location.X < oSecond.Location.X Then Return -1
                Return 0
            End If
            Return -1
        End Function
    End Class

    ''' <summary>
    ''' A form that fits the working area of the screen found from Location is moved only if it is
    ''' not wholly inside the union of all working areas. A larger form stays only if it is wholly
    ''' inside that union and a corner is on that screen. Example: on one 1920x1040 area a 2000-wide
    ''' form is always moved, and AdjustCoordinates then caps its width.
    ''' </summary>
    Private Shared Function ShouldFormBeRelocated(ByVal Size As Size, ByVal Location As Point, ByVal Screen As Screen) As Boolean

        Dim ScreenFromPoint As Screen = System.Windows.Forms.Screen.FromPoint(Location)

        If FormFitsOnScreen(Size, ScreenFromPoint) Then
            If FormCompletelyLocatedOnDesktop(Size, Location) Then
                ' No relocation needed.
                Return False
            End If
            Return True
        Else
            'If it does not fit on screen, then check to see if it is at least visible.
            If FormCompletelyLocatedOnDesktop(Size, Location) Then
                If FormVisibleOnScreen(Size, Location, ScreenFromPoint) Then
                    ' No relocation needed.
                    Return False
                End If
            End If
            Return True
        End If

    End Function

    ''' <summary>
    ''' Only the dimensions are compared with the working area, not the position. With no screen
    ''' given, the form is taken to fit.
    ''' </summary>
    Private Shared Function FormFitsOnScreen(ByVal Size As Size, ByVal DesiredScreen As Screen) As Boolean

        If DesiredScreen Is Nothing Then Return True

        If (Size.Width > DesiredScreen.WorkingArea.Width) Then Return False
        If (Size.Height > DesiredScreen.WorkingArea.Height) Then Return False
        Return True

    End Function

    ''' <summary>
    ''' Builds one rectangle as the union of every screen's working area, then requires the whole
    ''' form to lie inside it. Example: two 1920x1040 areas side by side give (0,0) to (3840,1040),
    ''' so a form from X 1800 to 2200, crossing both screens, counts as on the desktop.
    ''' </summary>
    Private Shared Function FormCompletelyLocatedOnDesktop(ByVal FormSize As Size, ByVal FormLocation As Point) As Boolean

        Dim BoundingRectangle As New Rectangle
        Dim bFirstScreen As Boolean = False
        For Each oScreen As Screen In Screen.AllScreens
            If Not bFirstScreen Then
                BoundingRectangle = oScreen.WorkingArea
                bFirstScreen = True
            Else
                BoundingRectangle = Rectangle.Union(BoundingRectangle, oScreen.WorkingArea)
            End If
        Next

        Return FormCompletelyLocatedOnScreen(FormSize, FormLocation, BoundingRectangle)

    End Function

    ''' <summary>
    ''' Edges may touch: a form ending exactly at Right or Bottom still counts as inside.
    ''' </summary>
    Private Shared Function FormCompletelyLocatedOnScreen(ByVal FormSize As Size, ByVal FormLocation As Point, ByVal DesiredRectangle As Rectangle) As Boolean

        If (FormSize.Width > DesiredRectangle.Width) Then Return False
        If (FormSize.Height > DesiredRectangle.Height) Then Return False
        If (FormLocation.X < DesiredRectangle.Left) Then Return False
        If (FormLocation.Y < DesiredRectangle.Top) Then Return False
        If (FormLocation.X + FormSize.Width) > DesiredRectangle.Right Then Return False
        If (FormLocation.Y + FormSize.Height) > DesiredRectangle.Bottom Then Return False
        Return True

    End Function

    ''' <summary>
    ''' Uses the screen's full Bounds, not the working area, with strict comparisons, so a corner
    ''' lying exactly on an edge does not count. The top-left corner is tested first. The
    ''' bottom-right corner is tested only when the left edge's X is outside the screen's horizontal
    ''' range, so a form with its left edge inside but its top above the screen is not visible.
    ''' </summary>
    Private Shared Function FormVisibleOnScreen(ByVal FormSize As Size, ByVal FormLocation As Point, ByVal DesiredScreen As Screen) As Boolean
        If DesiredScreen Is Nothing Then Return True

        If (FormLocation.X > DesiredScreen.Bounds.Left) AndAlso (FormLocation.X < DesiredScreen.Bounds.Right) Then
            If (FormLocation.Y > DesiredScreen.Bounds.Top) Then
                If (FormLocation.Y < DesiredScreen.Bounds.Bottom) Then
                    Return True
                End If
            End If
        ElseIf (FormLocation.X + FormSize.Width) > DesiredScreen.Bounds.Left Then
            If (FormLocation.X + FormSize.Width) < DesiredScreen.Bounds.Right Then
                If (FormLocation.Y + FormSize.Height) > DesiredScreen.Bounds.Top Then
                    If (FormLocation.Y + FormSize.Height) < DesiredScreen.Bounds.Bottom Then
                        Return True
                    End If
                End If
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' Clamps a form to the working area of the given screen, shrinking it first and then moving
    ''' it. Both ByRef structures are written back only when something changed.
    ''' </summary>
    Private Shared Sub AdjustCoordinates(ByRef Size As Size, ByRef Location As Point, ByVal Screen As Screen)

        If Screen Is Nothing Then Exit Sub

        Dim oScreen As Screen = Screen
        Dim bChanged As Boolean = False

        Dim iLeft As Integer = Location.X
        Dim iTop As Integer = Location.Y
        Dim iWidth As Integer = Size.Width
        Dim iHeight As Integer = Size.Height

        If iHeight > oScreen.WorkingArea.Height Then
            iHeight = oScreen.WorkingArea.Height
            bChanged = True
        End If
        If iWidth > oScreen.WorkingArea.Width Then
            iWidth = oScreen.WorkingArea.Width
            bChanged = True
        End If

        Dim iRight As Integer = Location.X + iWidth
        Dim iBottom As Integer = Location.Y + iHeight

        ' Height and width are capped at the working area first, then the position is fixed using
        ' the capped size, and the left edge wins when both edges overhang. Example: in a
        ' working area 1920 wide, a form at X 1800 with width 400 ends at 2200, so X becomes 1520.
        If iLeft < oScreen.WorkingArea.Left Then
            iLeft = oScreen.WorkingArea.Left
            bChanged = True
        ElseIf iRight > oScreen.WorkingArea.Right Then
            iLeft = oScreen.WorkingArea.Right - iWidth
            bChanged = True
        End If

        ' The same rule applies vertically: in a working area from 0 to 1040, a form 300 high at Y
        ' 900 ends at 1200 and moves to Y 740.
        If iTop < oScreen.WorkingArea.Top Then
            iTop = oScreen.WorkingArea.Top
            bChanged = True
        ElseIf iBottom > oScreen.WorkingArea.Bottom Then
            iTop = oScreen.WorkingArea.Bottom - iHeight
            bChanged = True
        End If

        If bChanged Then
            Location.X = iLeft
            Location.Y = iTop
            Size.Width = iWidth
            Size.Height = iHeight
        End If

    End Sub

    ''' <summary>
    ''' Collects every control whose exact type is ListView anywhere under ThisControl, depth first;
    ''' subclasses are not collected. The top call passes Nothing and the list is made here, and the
    ''' recursive calls pass that same list so they all add to it. ListViews is assigned, and True
    ''' returned, only when something was found.
    ''' </summary>
    Private Shared Function GetAllListViews(ByVal ThisControl As System.Windows.Forms.Control, _
                    ByRef ListViews As System.Collections.Generic.List(Of System.Windows.Forms.ListView)) As Boolean
        Try
            Dim oListViews As System.Collections.Generic.List(Of System.Windows.Forms.ListView) = ListViews
            If oListViews Is Nothing Then
                oListViews = New System.Collections.Generic.List(Of System.Windows.Forms.ListView)
            End If
            Dim oType As Type = GetType(ListView)

            For Each oControl As System.Windows.Forms.Control In ThisControl.Controls
                If oControl.GetType() Is oType Then
                    Try
                        Dim oListView As System.Windows.Forms.ListView = DirectCast(oControl, System.Windows.Forms.ListView)
                        oListViews.Add(oListView)
                    Catch ex As Exception
                    End Try
                End If

                Try
                    ' The recursive call's result is ignored; what matters is that it adds to the
                    ' shared list.
                    GetAllListViews(oControl, oListViews)
                Catch ex As Exception
                End Try
            Next

            If oListViews.Count = 0 Then Return False
            ListViews = oListViews
            Return True

        Catch ex As Exception
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Returns early when the form holds no ListView; each one found is saved under its own value
    ''' name.
    ''' </summary>
    Private Shared Sub FormSettingsSaveListViewColumnWidths(ByVal ThisForm As System.Windows.Forms.Form)
        Try
            Dim oListViews As System.Collections.Generic.List(Of System.Windows.Forms.ListView) = Nothing
            If Not GetAllListViews(ThisForm, oListViews) Then Exit Sub

            For Each oListView As ListView In oListViews
                FormSettingsSaveListViewColumnWidths(ThisForm, oListView)
            Next

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stores the widths as one comma-separated string in column index order, under the value name
    ''' ListName.ColWidths. Example: columns 120, 80 and 200 wide give 120,80,200. A list with no
    ''' columns writes nothing, so any earlier value stays, and list views sharing a Name share one
    ''' value.
    ''' </summary>
    Private Shared Sub FormSettingsSaveListViewColumnWidths(ByVal ThisForm As System.Windows.Forms.Form, ByVal List As System.Windows.Forms.ListView)
        Try
            Dim sWidths As String = String.Empty
            For Each oColumn As ColumnHeader In List.Columns
                sWidths &= CStr(oColumn.Width)
                If oColumn.Index < List.Columns.Count - 1 Then sWidths &= ","
            Next
            If String.IsNullOrEmpty(sWidths) Then Exit Sub

            Dim sRegistryKey As String = "FormSettings\" & ThisForm.ProductName & "." & ThisForm.Name
            Dim sListRegistryName As String = List.Name & ".ColWidths"
            Registry.SetValue(Of String)(Registry.HiveConstants.CurrentUser, sRegistryKey, sListRegistryName, sWidths)
        Catch ex As Exception
        End Try
    End Sub

    Private Shared Sub FormSettingsLoadListViewColumnWidths(ByVal ThisForm As System.Windows.Forms.Form)
        Try
            Dim oListViews As System.Collections.Generic.List(Of System.Windows.Forms.ListView) = Nothing
            If Not GetAllListViews(ThisForm, oListViews) Then Exit Sub

            For Each oListView As ListView In oListViews
                FormSettingsLoadListViewColumnWidths(ThisForm, oListView)
            Next

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads the string the save wrote and sets each column's width from the entry at the same
    ''' index. An empty or missing value leaves the widths alone. With fewer entries than columns,
    ''' or an entry that is not a number, the exception ends the loop: earlier columns are set and
    ''' the rest keep their widths.
    ''' </summary>
    Private Shared Sub FormSettingsLoadListViewColumnWidths(ByVal ThisForm As System.Windows.Forms.Form, ByVal List As System.Windows.Forms.ListView)
        Try
            Dim sRegistryKey As String = "FormSettings\" & ThisForm.ProductName & "." & ThisForm.Name
            Dim sListRegistryName As String = List.Name & ".ColWidths"
            Dim sValue As String = Registry.GetValue(Of String)(BelviMex.Utility.Registry.HiveConstants.CurrentUser, sRegistryKey, sListRegistryName, "")
            If String.IsNullOrEmpty(sValue) Then Exit Sub

            Dim saWidths() As String = sValue.Split(","c)
            For Each oColumn As ColumnHeader In List.Columns
                oColumn.Width = CInt(saWidths(oColumn.Index))
            Next

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Spreads the ListView's width over its columns in proportion to their current widths.
    ''' Example: columns of 100 and 300 in a list 800 wide total 400, so they become 200 and 600.
    ''' Columns not wider than zero keep their width, and nothing changes when the list is zero
    ''' wide.
    ''' </summary>
    Public Shared Sub ResizeColumns(ByVal ListViewObject As System.Windows.Forms.ListView)
        Dim oListView As ListView = ListViewObject
        Dim dFactor As Double
        Try

            Dim iColCount As Integer
            Dim iSummaryWidth As Integer

            iColCount = oListView.Columns.Count

            For X As Integer = 0 To iColCount - 1
                iSummaryWidth += oListView.Columns(X).Width
            Next

            For X As Integer = 0 To iColCount - 1
                If oListView.Width > 0 AndAlso oListView.Columns(X).Width > 0 Then
                    dFactor = oListView.Columns(X).Width / iSummaryWidth
                    ' The Double product is narrowed on assignment with round-to-even, so the new
                    ' widths can total slightly more or less than the list width.
                    oListView.Columns(X).Width = oListView.Width * dFactor
                End If
            Next

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Set Form Size Procedures"

    ' Form Size Factor Types
    Public Enum FactorType
        None = 0
        Normal = 1
        [Double] = 2
        ''' <summary>
        ''' The -1 is also the value stored in the form's SizeFactor property after a full-screen
        ''' resize.
        ''' </summary>
        FullScreen = -1
    End Enum

    ''' <summary>
    ''' Normal and Double scale the layout from the factor the form stores to 1 and 2 (a form with
    ''' no factor, or at FullScreen's -1, is taken to be at 1); FullScreen scales to the working area
    ''' and stores -1; None throws. The read below runs first and may write 1 into a SizeFactor of 0.
    ''' </summary>
    Public Shared Sub FormSizeFactorSet(ByVal FormToSize As System.Windows.Forms.Form, ByVal Factor As FactorType)
        If FormToSize Is Nothing Then
            Throw New ArgumentNullException("FormToSize")
        End If

        Dim fCurrentBaseSize As Single = FormSizeFactorPropertyGet(FormToSize)
        Dim fNewBaseSize As Single

        Select Case Factor
            Case FactorType.Normal
                ' Set the size to 'regular' size
                fNewBaseSize = 1.0!
                SetFormSizeFactor(FormToSize, 1.0!, fCurrentBaseSize)
            Case FactorType.Double
                ' Set the size to 'large' size
                fNewBaseSize = 2.0!
                SetFormSizeFactor(FormToSize, 2.0!, fCurrentBaseSize)
            Case FactorType.FullScreen
                ' Set the size to 'full size' size
                fNewBaseSize = CType(FactorType.FullScreen, Single)
                ' The full-screen path ignores the current factor and scales straight to the
                ' working area.
                FormSizeFactorPropertySetFullScreen(FormToSize)
            Case Else 'FactorType.None
                Throw New System.ArgumentOutOfRangeException("Factor")
        End Select

        ' Set the new base size if we performed the resize
        FormSizeFactorPropertySet(FormToSize, fNewBaseSize)

    End Sub

    ''' <summary>
    ''' Looks up an instance property named SizeFactor, public first and then non-public, and
    ''' returns its value as a Single. A form without the property, or a lookup that throws, gives
    ''' 0. A property holding Nothing throws ArgumentNullException, and a stored 0 is replaced by 1,
    ''' which is written back and returned.
    ''' </summary>
    Private Shared Function FormSizeFactorPropertyGet(ByVal SizeFactorForm As System.Windows.Forms.Form) As Single
        If SizeFactorForm Is Nothing Then
            Throw New System.ArgumentNullException("SizeFactorForm")
        End If

        Dim oControlType As Type = SizeFactorForm.GetType

        Dim eFlags As System.Reflection.BindingFlags
        eFlags = System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Public

        Dim oProperty As System.Reflection.PropertyInfo
        oProperty = Nothing

        ' Attempt to get the Size Factor value from the form
        Try
            ' Use reflection to check if the object type contains a "SizeFactor" property
            oProperty = oControlType.GetProperty("SizeFactor", eFlags)
            If oProperty Is Nothing Then
                ' Try again but with non-public flag and public with instance family flag off
                eFlags = eFlags Xor System.Reflection.BindingFlags.Public
                eFlags = eFlags Or System.Reflection.BindingFlags.NonPublic
                oProperty = oControlType.GetProperty("SizeFactor", eFlags)
                If oProperty Is Nothing Then
                    Return 0.0!
                End If
            End If
        Catch ex As Exception
            ' Size Factor Property was not found
            Return 0.0!
        End Try

        ' Get the SizeFactor property value from the control
        Dim oValue As Object
        oValue = oProperty.GetValue(SizeFactorForm, Nothing)
        If oValue Is Nothing Then
            Throw New System.ArgumentNullException("SizeFactorForm")
        End If

        ' CType converts any boxed numeric value, so an Integer or Double property also reads as a
        ' Single.
        Dim fCurrentSizeFactor As Single = CType(oValue, Single)
        If fCurrentSizeFactor = 0 Then
            ' Reset current size factor to 1 if it is 0
            FormSizeFactorPropertySet(SizeFactorForm, 1.0!)
            Return 1.0!
        End If

        Return fCurrentSizeFactor
    End Function

    ''' <summary>
    ''' Uses the same two-step lookup as the getter, and a form without SizeFactor is left as it is.
    ''' A SizeFactor property with no setter, or of a type that cannot take a Single, makes SetValue
    ''' throw to the caller.
    ''' </summary>
    Private Shared Sub FormSizeFactorPropertySet(ByVal SizeFactorForm As System.Windows.Forms.Form, ByVal SizeFactor As Single)
        Dim oControlType As Type = SizeFactorForm.GetType

        Dim eFlags As System.Reflection.BindingFlags
        eFlags = System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Public

        Dim oProperty As System.Reflection.PropertyInfo
        oProperty = oControlType.GetProperty("SizeFactor", eFlags)
        If oProperty Is Nothing Then
            ' Try again but with non-public flag and public with instance family flag off
            eFlags = eFlags Xor System.Reflection.BindingFlags.Public
            eFlags = eFlags Or System.Reflection.BindingFlags.NonPublic
            oProperty = oControlType.GetProperty("SizeFactor", eFlags)
            If oProperty Is Nothing Then
                ' Size Factor Property was not found
                Return
            End If
        End If

        ' Set the SizeFactor property value of the form
        oProperty.SetValue(SizeFactorForm, SizeFactor, Nothing)
    End Sub

    ''' <summary>
    ''' Scales the form to the working area of the screen it is on, moves it to that area's
    ''' top-left, maximizes it and stores -1 as its factor. Width and height are scaled separately.
    ''' Example: an 800x600 form on a 1920x1040 area scales by 2.4 and about 1.73, and its
    ''' children's 8.25 pt fonts become 19.8 pt.
    ''' </summary>
    Private Shared Sub FormSizeFactorPropertySetFullScreen(ByVal SizeFactorForm As System.Windows.Forms.Form)
        Dim fFormSize As Size = SizeFactorForm.Size
        Dim fFormLocation As Point = SizeFactorForm.Location

        Dim fSizeFactor As Integer = FactorType.FullScreen

        ' Get the screen the form was on
        Dim oScreen As System.Windows.Forms.Screen
        ' Reading Handle creates the window handle if it does not exist yet.
        oScreen = System.Windows.Forms.Screen.FromHandle(SizeFactorForm.Handle)

        ' Get the screen size (full screen) - Use desktop bounds
        Dim oScreenSize As Size = oScreen.WorkingArea.Size
        Dim oScreenLocation As Point = oScreen.WorkingArea.Location

        ' Calculate the factor to use when resizing
        Dim fSizeFactorWidth As Single = oScreenSize.Width / fFormSize.Width
        Dim fSizeFactorHeight As Single = oScreenSize.Height / fFormSize.Height
        ' Layout is suspended across scaling, moving, font changes and maximizing, so anchored and
        ' docked children lay out once, at ResumeLayout.
        SizeFactorForm.SuspendLayout()
        SizeFactorForm.Scale(New SizeF(fSizeFactorWidth, fSizeFactorHeight))
        SizeFactorForm.Location = New Point(oScreen.WorkingArea.Left, oScreen.WorkingArea.Top)

        Dim oControls As Control.ControlCollection = SizeFactorForm.Controls
        For i As Integer = 0 To oControls.Count - 1
            Dim oControl As Control = oControls(i)
            ' Only direct children get a new font, scaled by the width factor. Nested controls
            ' follow it only where they use their parent's font.
            SetControlFont(oControl, fSizeFactorWidth)
        Next

        SizeFactorForm.WindowState = FormWindowState.Maximized
        SizeFactorForm.ResumeLayout()
        FormSizeFactorPropertySet(SizeFactorForm, fSizeFactor)

    End Sub

    Private Shared Sub SetFormSizeFactor(ByVal SizeFactorForm As System.Windows.Forms.Form, ByVal SizeFactor As Single, Optional ByVal CurrentSizeFactor As Single = 1.0!)
        ' Accepts 0 (full screen) or 1 to 2; anything else throws ArgumentOutOfRangeException.
        ' Example: 1.5 turns a 600x400 form at factor 1 into 900x600 and an 8.25 pt font into
        ' about 12.4 pt; at factor 2 the same form was 1200x800 and becomes 900x600.
        If SizeFactorForm Is Nothing Then
            Throw New System.ArgumentNullException("SizeFactorForm")
        End If

        ' Handle Form Size Factor - Only go between 1 and 2 for now
        If SizeFactor = 0.0! Then
            ' 0! is full screen
            ' 1.5! is 150%
            FormSizeFactorPropertySetFullScreen(SizeFactorForm)
        ElseIf SizeFactor < 1.0! Then
            ' Cannot be smaller than 1.0!
            Throw New System.ArgumentOutOfRangeException("SizeFactor", "Parameter value too small")
        ElseIf SizeFactor > 2.0! Then
            ' Cannot be larger than 2.0!
            Throw New System.ArgumentOutOfRangeException("SizeFactor", "Parameter value too large")
        Else
            ' Handle resizing the dialog (normal or large sizes)
            ' Stop all layout activity
            SizeFactorForm.SuspendLayout()

            ' Change the size factor. Scale multiplies the current bounds, so the step is taken
            ' from the factor the form is at (none known, or full screen, counts as 1).
            Dim fStep As Single = SizeFactor
            If CurrentSizeFactor > 0.0! Then fStep = SizeFactor / CurrentSizeFactor
            Dim oSizeFactor As New System.Drawing.SizeF(fStep, fStep)
            SizeFactorForm.Scale(oSizeFactor)

            ' Set font on all tool strips
            Dim oControls As Control.ControlCollection = SizeFactorForm.Controls
            For i As Integer = 0 To oControls.Count - 1
                Dim oControl As Control = oControls(i)
                ' Fonts scale by the same step as the bounds, so going from 2 back to 1 halves
                ' them again.
                SetControlFont(oControl, fStep)
            Next

            ' Re-enable all layout activity
            SizeFactorForm.ResumeLayout()

            Dim oScreen As System.Windows.Forms.Screen
            ' The scaled form is capped to its screen's working area. Only the left and top edges
            ' are pulled in, so a form that grew past the right or bottom edge keeps its position.
            ' Example: a height of 1200 on a 1040-high area becomes 1040.
            oScreen = System.Windows.Forms.Screen.FromHandle(SizeFactorForm.Handle)

            Dim iFormHeight As Integer = SizeFactorForm.Size.Height
            If iFormHeight > oScreen.WorkingArea.Height Then
                iFormHeight = oScreen.WorkingArea.Height
            End If

            Dim iFormWidth As Integer = SizeFactorForm.Size.Width
            If iFormWidth > oScreen.WorkingArea.Width Then
                iFormWidth = oScreen.WorkingArea.Width
            End If

            SizeFactorForm.Size = New System.Drawing.Size(iFormWidth, iFormHeight)

            Dim iFormTop As Integer = SizeFactorForm.Location.Y
            Dim iFormLeft As Integer = SizeFactorForm.Location.X
            If SizeFactorForm.Location.X < oScreen.WorkingArea.Left Then
                iFormLeft = oScreen.WorkingArea.Left
            End If

            If SizeFactorForm.Location.Y < oScreen.WorkingArea.Top Then
                iFormTop = oScreen.WorkingArea.Top
            End If

            SizeFactorForm.Location = New Point(iFormLeft, iFormTop)

            ' Set the sizing factor of the form
            FormSizeFactorPropertySet(SizeFactorForm, SizeFactor)

        End If
    End Sub

    ''' <summary>
    ''' Replaces the control's font with one of the same family and style, sized by the factor: 9 pt
    ''' at 1.5 becomes 13.5 pt. The effect compounds, since each call starts from the font the
    ''' control has now.
    ''' </summary>
    Private Shared Sub SetControlFont(ByVal oControl As System.Windows.Forms.Control, ByVal SizeFactor As Single)
        Dim oFont As Font = oControl.Font

        Dim oFontStyle As FontStyle = oFont.Style
        Dim fFontSize As Single = oFont.Size * SizeFactor

        Dim oNewFont As Font
        oNewFont = New Font(oFont.FontFamily, fFontSize, oFontStyle)
        oControl.Font = oNewFont
    End Sub

#End Region

End Class
End Namespace
