Imports BelviMex.Globalization
Imports BelviMex.Interop.quameTo

Friend Class PrompterControl
    Private moDatabase As BelviMex.Interop.quameTo.Database
    ''' <summary>
    ''' With the default of None, the browse button stays hidden.
    ''' </summary>
    Private meDatabaseLookupTable As Prompter.LookupTables = Prompter.LookupTables.None
    Private mblnLockTextBox As Boolean = False
    Private moValues As New Prompter.Values
    Private mstrKey As String
    Private mblnOversizedText As Boolean
    Private mintNormalFontSize As Integer = 8
    Private mintOversizedFontSize As Integer = 18
    Private mintWidthWithoutWrap As Integer
    Private mblnLabelWidthTestLock As Boolean
    Private moPromptFont As Font
    Private moResponseFont As Font

    ''' <summary>
    ''' Index is 0 for A, 1 for B, and so on.
    ''' </summary>
    Friend Event AltKeyPressed(ByVal Index As Integer)

    Private Sub PrompterControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtResponse.Focus()
    End Sub

    Friend Property Prompt() As String
        Get
            Return (lblPrompt.Text)
        End Get
        Set(ByVal Value As String)
            lblPrompt.Text = Value
            ' This re-measures the label so LabelWidthWithoutWrapping reflects the new text.
            TestLabelWidth()
        End Set
    End Property

    Friend Property ResponseValues() As Prompter.Values
        Get
            Return (moValues)
        End Get
        Set(ByVal Value As Prompter.Values)
            moValues = Value
            ' moValues is replaced before the text is set because setting Text raises TextChanged,
            ' which writes the text back into moValues.Item. In this order the write lands in the
            ' new object. A Nothing Value fails on Value.Item.
            txtResponse.Text = Value.Item
        End Set
    End Property

    Friend Property Database() As BelviMex.Interop.quameTo.Database
        Get
            Return (moDatabase)
        End Get
        Set(ByVal Value As BelviMex.Interop.quameTo.Database)
            moDatabase = Value
            ' The button appears only when both a database and a lookup table are set. Both
            ' setters refresh it, so either may be set first.
            If (meDatabaseLookupTable <> Prompter.LookupTables.None) Then
                ShowDatabaseSelectionButton()
            End If
        End Set
    End Property

    Friend Property LookupTable() As Prompter.LookupTables
        Get
            Return (meDatabaseLookupTable)
        End Get
        Set(ByVal Value As Prompter.LookupTables)
            ' Setting None hides the button and widens the textbox to the full control width.
            meDatabaseLookupTable = Value
            ' Should we show the selection button?
            ShowDatabaseSelectionButton()
        End Set
    End Property

    Friend Property Key() As String
        Get
            Return (mstrKey)
        End Get
        Set(ByVal Value As String)
            mstrKey = Value
        End Set
    End Property

    Friend Property LockTextBoxOnDBLookups() As Boolean
        Get
            Return (mblnLockTextBox)
        End Get
        Set(ByVal Value As Boolean)
            ' The lock is only recalculated here, and it reads the button's visibility. Setting
            ' Database and LookupTable later does not update ReadOnly, so this property should be
            ' set after both of them.
            mblnLockTextBox = Value

            ' Can we lock the textbox?
            LockTextbox()
        End Set
    End Property

    Friend Property OversizedText() As Boolean
        Get
            Return (mblnOversizedText)
        End Get
        Set(ByVal Value As Boolean)
            ' The font size and oversize settings do not re-layout the control. They take effect
            ' the next time ResizeControls runs.
            mblnOversizedText = Value
        End Set
    End Property

    Friend Property OversizedFontSize() As Integer
        Get
            Return (mintOversizedFontSize)
        End Get
        Set(ByVal Value As Integer)
            mintOversizedFontSize = Value
        End Set
    End Property

    Friend Property NormalFontSize() As Integer
        Get
            Return (mintNormalFontSize)
        End Get
        Set(ByVal Value As Integer)
            mintNormalFontSize = Value
        End Set
    End Property

    ''' <summary>
    ''' This is only updated when TestLabelWidth runs with a non-empty prompt.
    ''' </summary>
    Friend ReadOnly Property LabelWidthWithoutWrapping() As Integer
        Get
            Return (mintWidthWithoutWrap)
        End Get
    End Property

    ''' <summary>
    ''' Used to set the language object used to create a series of
    ''' common dialogs used to look up information from a database.
    ''' </summary>
    ''' <param name="LanguageObject">The language object to pass to
    ''' lookup dialogs.</param>
    ''' <remarks>
    ''' </remarks>
    Friend Sub SetLanguage(ByVal LanguageObject As Language)
        moLanguage = LanguageObject
    End Sub
    Private moLanguage As Language

#Region "Browse Button"
    ''' <summary>
    ''' With LookupTable set to None, or to any value not listed, the click does nothing.
    ''' </summary>
    Private Sub btnSelectFromDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectFromDatabase.Click
        ' Select the correct table
        Select Case meDatabaseLookupTable

            Case Prompter.LookupTables.PartDatList
                PartDatListDialog()

            Case Prompter.LookupTables.PrcsDatList
                PrcsDatListDialog()

            Case Prompter.LookupTables.DescDatList
                DescDatListDialog()

            Case Prompter.LookupTables.JobDatList
                JobDatListDialog()

            Case Prompter.LookupTables.LotDatList
                LotDatListDialog()

            Case Prompter.LookupTables.ShftDatList
                ShftDatListDialog()

        End Select
    End Sub
#End Region

    ' The label size may have change due to the font being larger that is our GUI may
    ' not allow. If the Label's size has changed we need to check the label
    ' and perhaps adjust the size of the controls.
#Region "Label Size Change"
    ''' <summary>
    ''' A new prompt or font changes the label size, and that re-runs the full layout.
    ''' </summary>
    Private Sub lblPrompt_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPrompt.SizeChanged
        ' Don't react to our modifications of the label width
        If mblnLabelWidthTestLock Then Exit Sub

        ' Resize the controls based on the new Label size
        ShowDatabaseSelectionButton()
    End Sub
#End Region

#Region "Private Control Events"
    Private Sub PrompterControl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        ' Focus given to the control is passed on to the textbox, so tabbing onto the prompter
        ' lands in the answer box.
        txtResponse.Focus()
    End Sub

    Private Sub PrompterControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ShowDatabaseSelectionButton()
    End Sub

    ''' <summary>
    ''' Process alt-key combinations in the textbox.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' Handles textbox KeyDown event and checks for
    ''' alt-key interceptor.
    ''' </remarks>
    Private Sub txtResponse_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtResponse.KeyDown
        ' Every Alt combination is marked handled so the textbox ignores it, not just letters.
        ' Only letter codes reach the event.
        If e.Alt Then
            ProcessAltKey(e.KeyCode)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Set Values object to match the current state
    ''' of the textbox.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' Handles textbox TextChanged event by copying to Values object.
    ''' </remarks>
    Private Sub txtResponse_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtResponse.TextChanged
        ' Every change, whether typed or set by code, is copied into moValues.Item, so
        ' ResponseValues always matches the text box.
        moValues.Item = txtResponse.Text
    End Sub
#End Region

#Region "Public Control Methods"
    ''' <summary>
    ''' Check to see if the control has a database table associated
    ''' with it.
    ''' </summary>
    ''' <remarks>
    ''' If a database table is available, the textbox is locked to
    ''' force user to select from the source instead of typing in
    ''' a value.
    ''' </remarks>
    Private Sub LockTextbox()
        ' Can we lock the textbox?
        If Not (mblnLockTextBox) Or meDatabaseLookupTable = Prompter.LookupTables.None Then
            txtResponse.ReadOnly = False
        Else
            ' ReadOnly needs both the lock flag and a visible button. The button is visible only
            ' when a database and a lookup table are both set.
            txtResponse.ReadOnly = (mblnLockTextBox And btnSelectFromDatabase.Visible)
        End If

        ' Set the textbox color based on the lock state.
        If txtResponse.ReadOnly Then
            txtResponse.BackColor = SystemColors.ControlLight
            txtResponse.ForeColor = SystemColors.WindowText
        Else
            txtResponse.BackColor = SystemColors.Window
            txtResponse.ForeColor = SystemColors.WindowText
        End If
    End Sub

    Private Sub ShowDatabaseSelectionButton()
        ' Should we show the selection button?
        If moDatabase Is Nothing Then
            btnSelectFromDatabase.Visible = False
        ElseIf meDatabaseLookupTable <> Prompter.LookupTables.None Then
            btnSelectFromDatabase.Visible = True
        Else
            btnSelectFromDatabase.Visible = False
        End If

        ResizeControls(0)
    End Sub

    Friend Sub ResizeControls()
        ResizeControls(0)
    End Sub
    ' This should be called by the owning Prompter2 to ensure that all of the controls fit
    Friend Sub ResizeControls(ByVal LabelWidth As Integer)
        Dim intLeft As Integer

        ' Need to start at one side of the control and work its way over
        intLeft = txtResponse.Left

        ' Set the textbox size
        If mblnOversizedText Then
            ApplyFont(lblPrompt, moPromptFont, mintOversizedFontSize)
            ApplyFont(txtResponse, moResponseFont, mintOversizedFontSize)

            ' The height is 1.9 times the font size, converted to Integer: 8 gives 15, and 18
            ' gives 34. The button below copies this height.
            txtResponse.Height = mintOversizedFontSize * 1.9
        Else
            ApplyFont(lblPrompt, moPromptFont, mintNormalFontSize)
            ApplyFont(txtResponse, moResponseFont, mintNormalFontSize)

            txtResponse.Height = mintNormalFontSize * 1.9
        End If

        ' Set the size of the button at the font size of the textbox
        btnSelectFromDatabase.Height = txtResponse.Height
        ' The button is 1.2 times its height, so a height of 15 gives a width of 18.
        btnSelectFromDatabase.Width = btnSelectFromDatabase.Height * 1.2
        btnSelectFromDatabase.Top = txtResponse.Top

        ' Adjust the label size if it is too big
        TestLabelWidth()

        ' Set the label width
        lblPrompt.MinimumSize = New Size(Me.Width, 0)
        ' Equal minimum and maximum widths fix the label to the control width. A height of 0
        ' leaves the height free, so long prompts wrap onto more lines and push the textbox down.
        lblPrompt.MaximumSize = New Size(Me.Width, 0)


        ' The textbox sits 6 pixels below the label, and the control ends at the textbox bottom.
        ' Changing Me.Height raises Resize, which calls back into this method through
        ' ShowDatabaseSelectionButton.
        lblPrompt.Top = 0

        ' Set the textbox heights
        txtResponse.Top = lblPrompt.Top + lblPrompt.Height + 6

        ' Set the height of the control to fit the text box
        Me.Height = txtResponse.Top + txtResponse.Height

        ' The button is pinned to the right edge and the textbox stops 8 pixels short of it. With
        ' a control width of 532 and a button width of 18, the button's Left is 514 and the
        ' textbox width is 514 - 0 - 8 = 506.
        btnSelectFromDatabase.Left = Me.Width - btnSelectFromDatabase.Width

        ' Set the widths of the textboxes based on the presence of the select button
        If btnSelectFromDatabase.Visible Then
            txtResponse.Width = btnSelectFromDatabase.Left - txtResponse.Left - 8
        Else
            txtResponse.Width = Me.Width - txtResponse.Left
        End If

    End Sub

    Private Sub ApplyFont(ByVal Target As Control, ByRef OwnedFont As Font, ByVal Size As Integer)
        If OwnedFont IsNot Nothing AndAlso Target.Font Is OwnedFont AndAlso OwnedFont.Size = Size Then Exit Sub
        Dim oOld As Font = OwnedFont
        OwnedFont = New Font("Microsoft Sans Serif", Size)
        Target.Font = OwnedFont
        If oOld IsNot Nothing Then oOld.Dispose()
    End Sub

    Private Sub TestLabelWidth()

        ' There's no point in dealing with a Label size change
        ' if the label isn't actually in play
        If lblPrompt.Text = "" Then Exit Sub

        ' Prevent label sizing operations from invoking this method again
        mblnLabelWidthTestLock = True

        ' Now remove any size limitations on the prompt label
        If mblnOversizedText Then
            ' A width of 0 removes the width limit, so the AutoSize label grows to its full
            ' single-line width. The height is pinned to 1.8 times the font size, converted to
            ' Integer: 8 gives 14, and 18 gives 32.
            lblPrompt.MinimumSize = New Size(0, mintOversizedFontSize * 1.8)
            lblPrompt.MaximumSize = New Size(0, mintOversizedFontSize * 1.8)
        Else
            lblPrompt.MinimumSize = New Size(0, mintNormalFontSize * 1.8)
            lblPrompt.MaximumSize = New Size(0, mintNormalFontSize * 1.8)
        End If

        ' Set the control size back to the minimum for the normal size font.
        mintWidthWithoutWrap = lblPrompt.Width + CInt(txtResponse.Width * 0.25)
        ' LabelWidthWithoutWrapping is measured only above, while the label is unconstrained. It
        ' is the label width plus a quarter of the textbox width: a 120 pixel label with a 500
        ' pixel textbox gives 120 + 125 = 245. The label is then pinned back to the control width
        ' so it wraps.
        lblPrompt.MinimumSize = New Size(Me.Width, 0)
        lblPrompt.MaximumSize = New Size(Me.Width, 0)

        ' Allow other parts of the code to check the size 
        ' of the control.
        mblnLabelWidthTestLock = False
    End Sub
#End Region

#Region "Common Dialog Calls"
    Private Sub PartDatListDialog()
        Dim poPartDat As BelviMex.Interop.quameTo.PartDat
        Dim piPtgp As Integer
        Dim poPartDialog As PartDialog

        ' If the current text names an existing record, the picker opens on it. Otherwise it opens
        ' on a blank record, preset to the stored group name when that group is found. Blank text
        ' skips the lookup.
        poPartDat = ResolvePartDat(moValues.Item)
        If poPartDat Is Nothing Then
            poPartDat = New BelviMex.Interop.quameTo.PartDat
            If moValues.Group.Length > 0 Then
                piPtgp = ResolvePartGroupID(moValues.Group)
                ' ResolvePartGroupID returns 0 when no group has that name, so 0 means no group
                ' preset.
                If piPtgp > 0 Then poPartDat.Ptgp = piPtgp
            End If
        End If

        poPartDialog = New PartDialog(moDatabase, moLanguage)
        poPartDialog.PartDat = poPartDat
        poPartDialog.AllowMultiSelect = False
        ' A nonzero group, either from the found record or from the preset, restricts the picker
        ' to that group.
        If poPartDat.Ptgp <> 0 Then
            poPartDialog.LockGroup = True
        End If
        ' SelectItem returning False leaves the text and group unchanged.
        If poPartDialog.SelectItem(Me.ParentForm) Then
            poPartDat = poPartDialog.PartDat
            ' Setting Text raises TextChanged, which copies the name into moValues.Item. The group
            ' name is stored next and becomes "" if the group lookup fails.
            txtResponse.Text = poPartDat.Name
            moValues.Group = ResolvePartGroupName(poPartDat.Ptgp)
        End If
    End Sub
    Private Function ResolvePartGroupName(ByVal Ptgp As Integer) As String
        Dim poPartGrp As PartGrp

        poPartGrp = New PartGrp
        poPartGrp.Ptgp = Ptgp
        poPartGrp.PtgpFlag = SQLFlagConstants.WhereEqual
        ' "" is returned when no group has this ID, so callers store an empty group name.
        If poPartGrp.Find(moDatabase) Then Return (poPartGrp.Name) Else Return ("")
    End Function
    Private Function ResolvePartGroupID(ByVal Name As String) As Integer
        Dim poPartGrp As PartGrp

        poPartGrp = New PartGrp
        poPartGrp.Name = Name
        poPartGrp.NameFlag = SQLFlagConstants.WhereEqual
        ' 0 doubles as "not found", so callers test for values above 0.
        If poPartGrp.Find(moDatabase) Then Return (poPartGrp.Ptgp) Else Return (0)
    End Function
    Private Function ResolvePartDat(ByVal Name As String) As PartDat
        Dim poPartDat As PartDat

        ' A blank or whitespace-only name returns Nothing without querying the database. A Nothing
        ' name fails on Trim.
        If (Name.Trim = "") Then
            Return (Nothing)
        End If

        poPartDat = New PartDat
        poPartDat.Name = Name
        poPartDat.NameFlag = SQLFlagConstants.WhereEqual
        ' WhereEqual asks Find for an exact name match. Nothing means no record was found.
        If poPartDat.Find(moDatabase) Then Return (poPartDat) Else Return (Nothing)
    End Function

    Private Sub PrcsDatListDialog()
        Dim poPrcsDat As BelviMex.Interop.quameTo.PrcsDat
        Dim piPrgp As Integer
        Dim poProcessDialog As ProcessDialog

        poPrcsDat = ResolvePrcsDat(moValues.Item)
        If poPrcsDat Is Nothing Then
            poPrcsDat = New BelviMex.Interop.quameTo.PrcsDat
            If moValues.Group.Length > 0 Then
                piPrgp = ResolvePrcsGroupID(moValues.Group)
                If piPrgp > 0 Then poPrcsDat.Prgp = piPrgp
            End If
        End If

        poProcessDialog = New ProcessDialog(moDatabase, moLanguage)
        poProcessDialog.PrcsDat = poPrcsDat
        poProcessDialog.AllowMultiSelect = False
        If poPrcsDat.Prgp <> 0 Then
            poProcessDialog.LockGroup = True
        End If
        If poProcessDialog.SelectItem(Me.ParentForm) Then
            poPrcsDat = poProcessDialog.PrcsDat
            txtResponse.Text = poPrcsDat.Name
            moValues.Group = ResolvePrcsGroupName(poPrcsDat.Prgp)
        End If
    End Sub
    Private Function ResolvePrcsGroupName(ByVal Prgp As Integer) As String
        Dim poPrcsGrp As BelviMex.Interop.quameTo.PrcsGrp

        poPrcsGrp = New BelviMex.Interop.quameTo.PrcsGrp
        poPrcsGrp.Prgp = Prgp
        poPrcsGrp.PrgpFlag = SQLFlagConstants.WhereEqual
        If poPrcsGrp.Find(moDatabase) Then Return (poPrcsGrp.Name) Else Return ("")
    End Function
    Private Function ResolvePrcsGroupID(ByVal Name As String) As Integer
        Dim poPrcsGrp As BelviMex.Interop.quameTo.PrcsGrp

        poPrcsGrp = New BelviMex.Interop.quameTo.PrcsGrp
        poPrcsGrp.Name = Name
        poPrcsGrp.NameFlag = SQLFlagConstants.WhereEqual
        If poPrcsGrp.Find(moDatabase) Then Return (poPrcsGrp.Prgp) Else Return (0)
    End Function
    Private Function ResolvePrcsDat(ByVal Name As String) As BelviMex.Interop.quameTo.PrcsDat
        Dim poPrcsDat As BelviMex.Interop.quameTo.PrcsDat

        If (Name.Trim = "") Then
            Return (Nothing)
        End If

        poPrcsDat = New BelviMex.Interop.quameTo.PrcsDat
        poPrcsDat.Name = Name
        poPrcsDat.NameFlag = SQLFlagConstants.WhereEqual
        If poPrcsDat.Find(moDatabase) Then Return (poPrcsDat) Else Return (Nothing)
    End Function

    Private Sub DescDatListDialog()
        Dim oDescDat As BelviMex.Interop.quameTo.DescDat
        Dim piDsgp As Integer
        Dim poDescriptorDialog As DescriptorDialog

        oDescDat = ResolveDescDat(moValues.Item)
        If oDescDat Is Nothing Then
            oDescDat = New BelviMex.Interop.quameTo.DescDat
            If moValues.Group.Length > 0 Then
                piDsgp = ResolveDescGroupID(moValues.Group)
                If piDsgp > 0 Then oDescDat.Dsgp = piDsgp
            End If
        End If

        poDescriptorDialog = New DescriptorDialog(moDatabase, moLanguage)
        poDescriptorDialog.DescDat = oDescDat
        poDescriptorDialog.AllowMultiSelect = False
        ' Unlike the other pickers, the descriptor picker never locks the group.
        If poDescriptorDialog.SelectItem(Me.ParentForm) Then
            oDescDat = poDescriptorDialog.DescDat
            txtResponse.Text = oDescDat.Name
            moValues.Group = ResolveDescGroupName(oDescDat.Dsgp)
        End If
    End Sub
    Private Function ResolveDescGroupName(ByVal Dsgp As Integer) As String
        Dim poDescGrp As BelviMex.Interop.quameTo.DescGrp

        poDescGrp = New BelviMex.Interop.quameTo.DescGrp
        poDescGrp.Dsgp = Dsgp
        poDescGrp.DsgpFlag = SQLFlagConstants.WhereEqual
        If poDescGrp.Find(moDatabase) Then Return (poDescGrp.Name) Else Return ("")
    End Function
    Private Function ResolveDescGroupID(ByVal Name As String) As Integer
        Dim poDescGrp As BelviMex.Interop.quameTo.DescGrp

        poDescGrp = New BelviMex.Interop.quameTo.DescGrp
        poDescGrp.Name = Name
        poDescGrp.NameFlag = SQLFlagConstants.WhereEqual
        If poDescGrp.Find(moDatabase) Then Return (poDescGrp.Dsgp) Else Return (0)
    End Function
    Private Function ResolveDescDat(ByVal Name As String) As BelviMex.Interop.quameTo.DescDat
        Dim poDescDat As BelviMex.Interop.quameTo.DescDat

        If (Name.Trim = "") Then
            Return (Nothing)
        End If

        poDescDat = New BelviMex.Interop.quameTo.DescDat
        poDescDat.Name = Name
        poDescDat.NameFlag = SQLFlagConstants.WhereEqual
        If poDescDat.Find(moDatabase) Then Return (poDescDat) Else Return (Nothing)
    End Function

    Private Sub JobDatListDialog()
        Dim poJobDat As BelviMex.Interop.quameTo.JobDat
        Dim piJbgp As Integer
        Dim poJobDialog As JobDialog

        poJobDat = ResolveJobDat(moValues.Item)
        If poJobDat Is Nothing Then
            poJobDat = New BelviMex.Interop.quameTo.JobDat
            If moValues.Group.Length > 0 Then
                piJbgp = ResolveJobGroupID(moValues.Group)
                If piJbgp > 0 Then poJobDat.Jbgp = piJbgp
            End If
        End If

        poJobDialog = New JobDialog(moDatabase, moLanguage)
        poJobDialog.JobDat = poJobDat
        poJobDialog.AllowMultiSelect = False
        If poJobDat.Jbgp <> 0 Then
            poJobDialog.LockGroup = True
        End If
        If poJobDialog.SelectItem(Me.ParentForm) Then
            poJobDat = poJobDialog.JobDat
            txtResponse.Text = poJobDat.Name
            moValues.Group = ResolveJobGroupName(poJobDat.Jbgp)
        End If
    End Sub
    Private Function ResolveJobGroupName(ByVal Jbgp As Integer) As String
        Dim poJobGrp As BelviMex.Interop.quameTo.JobGrp

        poJobGrp = New BelviMex.Interop.quameTo.JobGrp
        poJobGrp.Jbgp = Jbgp
        poJobGrp.JbgpFlag = SQLFlagConstants.WhereEqual
        If poJobGrp.Find(moDatabase) Then Return (poJobGrp.Name) Else Return ("")
    End Function
    Private Function ResolveJobGroupID(ByVal Name As String) As Integer
        Dim poJobGrp As BelviMex.Interop.quameTo.JobGrp

        poJobGrp = New BelviMex.Interop.quameTo.JobGrp
        poJobGrp.Name = Name
        poJobGrp.NameFlag = SQLFlagConstants.WhereEqual
        If poJobGrp.Find(moDatabase) Then Return (poJobGrp.Jbgp) Else Return (0)
    End Function
    Private Function ResolveJobDat(ByVal Name As String) As BelviMex.Interop.quameTo.JobDat
        Dim poJobDat As BelviMex.Interop.quameTo.JobDat

        If (Name.Trim = "") Then
            Return (Nothing)
        End If

        poJobDat = New BelviMex.Interop.quameTo.JobDat
        poJobDat.Name = Name
        poJobDat.NameFlag = SQLFlagConstants.WhereEqual
        If poJobDat.Find(moDatabase) Then Return (poJobDat) Else Return (Nothing)
    End Function

    Private Sub ShftDatListDialog()
        Dim poShftDat As BelviMex.Interop.quameTo.ShftDat
        Dim piShgp As Integer
        Dim poShiftDialog As ShiftDialog

        poShftDat = ResolveShiftDat(moValues.Item)
        If poShftDat Is Nothing Then
            poShftDat = New BelviMex.Interop.quameTo.ShftDat
            If moValues.Group.Length > 0 Then
                piShgp = ResolveShiftGroupID(moValues.Group)
                If piShgp > 0 Then poShftDat.Shgp = piShgp
            End If
        End If

        poShiftDialog = New ShiftDialog(moDatabase, moLanguage)
        poShiftDialog.ShftDat = poShftDat
        poShiftDialog.AllowMultiSelect = False
        If poShftDat.Shgp <> 0 Then
            poShiftDialog.LockGroup = True
        End If
        If poShiftDialog.SelectItem(Me.ParentForm) Then
            poShftDat = poShiftDialog.ShftDat
            txtResponse.Text = poShftDat.Name
            moValues.Group = ResolveShiftGroupName(poShftDat.Shgp)
        End If
    End Sub
    Private Function ResolveShiftGroupName(ByVal Shgp As Integer) As String
        Dim poShiftGrp As BelviMex.Interop.quameTo.ShftGrp

        poShiftGrp = New BelviMex.Interop.quameTo.ShftGrp
        poShiftGrp.Shgp = Shgp
        poShiftGrp.ShgpFlag = SQLFlagConstants.WhereEqual
        If poShiftGrp.Find(moDatabase) Then Return (poShiftGrp.Name) Else Return ("")
    End Function
    Private Function ResolveShiftGroupID(ByVal Name As String) As Integer
        Dim poShiftGrp As BelviMex.Interop.quameTo.ShftGrp

        poShiftGrp = New BelviMex.Interop.quameTo.ShftGrp
        poShiftGrp.Name = Name
        poShiftGrp.NameFlag = SQLFlagConstants.WhereEqual
        If poShiftGrp.Find(moDatabase) Then Return (poShiftGrp.Shgp) Else Return (0)
    End Function
    Private Function ResolveShiftDat(ByVal Name As String) As BelviMex.Interop.quameTo.ShftDat
        Dim poShiftDat As BelviMex.Interop.quameTo.ShftDat

        If (Name.Trim = "") Then
            Return (Nothing)
        End If

        poShiftDat = New BelviMex.Interop.quameTo.ShftDat
        poShiftDat.Name = Name
        poShiftDat.NameFlag = SQLFlagConstants.WhereEqual
        If poShiftDat.Find(moDatabase) Then Return (poShiftDat) Else Return (Nothing)
    End Function

    Private Sub LotDatListDialog()
        Dim poLotDat As BelviMex.Interop.quameTo.PartLot
        Dim piPtgp As Integer
        Dim poLotDialog As LotDialog

        poLotDat = ResolvePartLot(moValues.Item)
        If poLotDat Is Nothing Then
            poLotDat = New BelviMex.Interop.quameTo.PartLot
            If moValues.Group.Length > 0 Then
                piPtgp = ResolvePartGroupID(moValues.Group)
            End If
        End If

        poLotDialog = New LotDialog(moDatabase, moLanguage)
        poLotDialog.PartLot = poLotDat
        poLotDialog.AllowMultiSelect = False
        ' Only the text is updated here; moValues.Group is left as it was.
        If poLotDialog.SelectItem(Me.ParentForm) Then
            poLotDat = poLotDialog.PartLot
            txtResponse.Text = poLotDat.Name
        End If
    End Sub
    Private Function ResolvePartLot(ByVal Name As String) As BelviMex.Interop.quameTo.PartLot
        Dim poPartLot As BelviMex.Interop.quameTo.PartLot

        If (Name.Trim = "") Then
            Return (Nothing)
        End If

        poPartLot = New BelviMex.Interop.quameTo.PartLot
        poPartLot.Name = Name
        poPartLot.NameFlag = SQLFlagConstants.WhereEqual
        If poPartLot.Find(moDatabase) Then Return (poPartLot) Else Return (Nothing)
    End Function
#End Region

    ''' <summary>
    ''' Fire AltKeyPressed event for interceptor.
    ''' </summary>
    ''' <param name="KeyCode">KeyCode from the key-down
    ''' event when an alt-key (Alt) is pressed.</param>
    ''' <remarks>
    ''' AltKeyPressedEvent is raised whenever the Alt key is
    ''' used in combination with a key at or above the letter A.  This is used
    ''' to allow a keyboard interface for a user interface with
    ''' multiple prompters. Letters of the alphabet should be
    ''' unique for each prompter to prevent conflicts.
    ''' <br/>
    ''' This is a bit of a kludge.  A better way to approach
    ''' the problem would be to create a prompter group that manages un-assigned
    ''' alt-key combinations and directs them to the correct
    ''' prompter.
    ''' </remarks>
    Private Sub ProcessAltKey(ByVal KeyCode As Integer)
        ' Extract the letter of the alphabet from the keycode
        Dim intIndex As Integer = (KeyCode And &HFF&) - AscW("A")
        ' KeyCode is a Keys value, whose modifier flags sit above the low byte, so masking with
        ' &HFF leaves the bare key and subtracting "A" (65) gives a letter index. For example,
        ' Alt+C is 67, giving index 2. Only codes below A, such as digits, are dropped here.
        If intIndex < 0 Then Exit Sub

        RaiseEvent AltKeyPressed(intIndex)
    End Sub

    ''' <summary>
    ''' Developer Note: Can probably be removed.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' This is checking for a key-down event also, but it should 
    ''' get handled by the textbox's keydown event and never loop
    ''' back to this event.
    ''' </remarks>
    Private Sub PrompterControl_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles MyBase.PreviewKeyDown
        If e.Alt = True Then
            ProcessAltKey(e.KeyCode)
        End If
    End Sub
End Class
