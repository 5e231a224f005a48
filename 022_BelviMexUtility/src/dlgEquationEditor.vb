Option Strict Off
Option Explicit On
''' <summary>
''' Load reads Functions, FunctionTypes and Equation, so the caller must set them before the form
''' loads. Equation and OKPressed carry the result back.
''' </summary>
Friend Class dlgEquationEditor
	Inherits System.Windows.Forms.Form
	'*
	'UPGRADE_NOTE: DefInt A-Z statement was removed. Variables were explicitly declared as type Short. Click for more: 'ms-help://MS.VSCC.v160/dv_commoner/local/redirect.htm?keyword="92AFC132-528B-4A6A-A485-CC5C5C42446C"' 
	'**
	' $Archive: Source/Forms/dlgEquationEditor.frm$
	' $Revision: 3$ $Date: 3/28/05 8:41a$
	'***
	'*************************************************************************************
	'** EquationEditor - Contains the visual presentation for the Equation Editor Dialog
	'*************************************************************************************
	' $NoKeywords: $
	'*************************************************************************************
	
	'*************************************************************************************
	'* Constants
	'*************************************************************************************
	Const dorverioDOCUMENT As String = "dlgEquationEditor"
	
	'*************************************************************************************
	'* Global Variables
	'*************************************************************************************
	Public Equation As String
	Public moLanguage As BelviMex.Globalization.Language
	''' <summary>
	''' True only after OK passes validation. Cancel resets it to False.
	''' </summary>
	Public OKPressed As Boolean
	
	' Collections of Functions and Types
	Public FunctionTypes As New Collection
	Public Functions As New Collection
	
	'****************************************************************************************
	'** Private Variables
	'****************************************************************************************
	Private mbtnButtons() As System.Windows.Forms.Button
	Private mstrHeaderTitle As String = "2252|Equation Editor"
	Private mstrHeaderDescription As String = "2252|Equation Editor"
	
	'************************************************************************************
	'* Name: dlgEquationEditor_FormClosing
	'*
	'* Description: Basically, clean up.
	'*  this is called by all other functions that shut down the form. This function is
	'*  activated by all types of Shutdowns or else it's bypassed (when the x is used)
	''************************************************************************************
	Private Sub dlgEquationEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		
		' Runs on every close, including Cancel, and removes the keypad buttons and their handlers
		' from Frame1.
		DestroyButtonArray()
		
	End Sub
	
	'*************************************************************************************
	'* Properties
	'*************************************************************************************
	Public Property HeaderDescription() As String
		Get
			HeaderDescription = mstrHeaderDescription
		End Get
		Set(ByVal Value As String)
			
			mstrHeaderDescription = Value
			' The raw value goes to the header. Load translates it again, so a value set before
			' loading is shown translated.
			Header1.SubHeader = mstrHeaderDescription
			
		End Set
	End Property
	Public Property HeaderTitle() As String
		Get
			HeaderTitle = mstrHeaderTitle
		End Get
		Set(ByVal Value As String)
			
			mstrHeaderTitle = Value
			Header1.Header = mstrHeaderTitle
			
		End Set
	End Property
	
	'************************************************************************************
	'* Name: dlgEquationEditor_Load
	'*
	' Description: This routine handles the loading when the user first executes
	'   the form.  Here we will initialize all the settings and fields that the user
	'   can or cannot modify.  Note that the only way to get out of this form is
	'   via the OK or Cancel button click events
	'************************************************************************************
	Private Sub dlgEquationEditor_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
		
		' Order matters. The keypad must exist before LocalizeKeys relabels it, and AssignLanguage
		' must run before any moLanguage.Text call below because it creates moLanguage when none
		' was supplied.
		CreateButtonArray()
		AssignLanguage()
		LocalizeKeys()
		
		Header1.Header = moLanguage.Text(mstrHeaderTitle)
		Header1.SubHeader = moLanguage.Text(mstrHeaderDescription)
		
		LoadFunctionTypes()
		LoadSpecialList()
		txtEquation.Text = Equation
		' Len of Nothing is 0, so a missing equation skips this. Otherwise the whole text is
		' selected, so typing replaces it.
		If Len(Equation) Then
			txtEquation.SelectionStart = 0
			txtEquation.SelectionLength = Len(txtEquation.Text)
		End If
		
	End Sub
	
	''' <summary>
	''' Builds the on-screen keypad inside Frame1 from a 4 by 6 grid.
	''' </summary>
	Private Sub CreateButtonArray()
		
		Dim iNumRows As Integer
		Dim iNumCols As Integer
		Dim iTop() As Integer
		Dim iLeft() As Integer
		Dim iButtonNum As Integer
		
		Dim iCol As Integer
		Dim iRow As Integer
		Dim arrButtons(3, 5) As String
		
		' One left offset per column and one top offset per row. For example, the "5" key at row
		' 1, column 3 lands at Left 328, Top 76.
		iLeft = New Integer(){210, 246, 292, 328, 364, 400}
		iTop = New Integer(){44, 76, 108, 140}
		
		arrButtons(0, 0) = ","
		arrButtons(0, 1) = ":"
		arrButtons(0, 2) = "7"
		arrButtons(0, 3) = "8"
		arrButtons(0, 4) = "9"
		arrButtons(0, 5) = "/"
		
		arrButtons(1, 0) = "("
		arrButtons(1, 1) = ")"
		arrButtons(1, 2) = "4"
		arrButtons(1, 3) = "5"
		arrButtons(1, 4) = "6"
		arrButtons(1, 5) = "*"
		
		arrButtons(2, 0) = "<"
		arrButtons(2, 1) = ">"
		arrButtons(2, 2) = "1"
		arrButtons(2, 3) = "2"
		arrButtons(2, 4) = "3"
		arrButtons(2, 5) = "+"
		
		' Empty cells leave gaps in the grid and create no button.
		arrButtons(3, 0) = ""
		arrButtons(3, 1) = "="
		arrButtons(3, 2) = "0"
		arrButtons(3, 3) = ""
		arrButtons(3, 4) = "."
		arrButtons(3, 5) = "-"
		
		' 24 cells minus the two empty ones gives 22 buttons, indices 0 to 21. Keep this bound in
		' step with the grid, because DestroyButtonArray and LocalizeKeys touch every slot up to
		' UBound and expect a button in each.
		ReDim mbtnButtons(21)
		For iRow = 0 To 3
			For iCol = 0 To 5
				If arrButtons(iRow, iCol) <> "" Then
					mbtnButtons(iButtonNum) = New System.Windows.Forms.Button
					mbtnButtons(iButtonNum).Text = arrButtons(iRow, iCol)
					mbtnButtons(iButtonNum).Left = iLeft(iCol)
					mbtnButtons(iButtonNum).Top = iTop(iRow)
					mbtnButtons(iButtonNum).Width = 31
					mbtnButtons(iButtonNum).Height = 27
					mbtnButtons(iButtonNum).Visible = True
					mbtnButtons(iButtonNum).FlatStyle = System.Windows.Forms.FlatStyle.Popup
					Frame1.Controls.Add(mbtnButtons(iButtonNum))
					AddHandler mbtnButtons(iButtonNum).Click, AddressOf ButtonClickEvent
					iButtonNum = iButtonNum + 1
				End If
			Next iCol
		Next iRow
		
	End Sub
	
	Private Sub DestroyButtonArray()
		Dim I As Integer
		Dim cbCommandButton As System.Windows.Forms.Button
		
		For I = 0 To UBound(mbtnButtons)
			cbCommandButton = mbtnButtons(I)
			RemoveHandler cbCommandButton.Click, AddressOf ButtonClickEvent
			Me.Frame1.Controls.Remove(cbCommandButton)
			cbCommandButton = Nothing
			mbtnButtons(I) = Nothing
		Next I
		
	End Sub
	
	Private Sub ButtonClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim Button As System.Windows.Forms.Button = CType(sender, Global.System.Windows.Forms.Button)
		
		Try
			txtEquation.Focus()
			' Focus comes first so the keystroke lands in txtEquation at the caret. Braces make
			' SendKeys type characters such as +, ( and ) literally. Any failure is ignored.
			SendKeys.Send("{" & Button.Text & "}")
		Catch ex As Exception
		End Try
	End Sub
	
	Private Sub cboFunctionTypes_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFunctionTypes.SelectedIndexChanged
		
		' Use Tag as hidden key field
		Dim ThisFunctionType As EquationFunctionType
		
		' Index 0 is treated as the unfiltered entry. An empty Tag makes LoadFunctionList show
		' every typed function.
		If cboFunctionTypes.SelectedIndex > 0 Then
			' FunctionTypes is looked up by the shown text, so its keys must match the translated
			' names added in LoadFunctionTypes.
			ThisFunctionType = FunctionTypes.Item((cboFunctionTypes.SelectedItem.ToString))
			cboFunctionTypes.Tag = ThisFunctionType.Key
		Else
			cboFunctionTypes.Tag = ""
		End If
		
		LoadFunctionList()
		
	End Sub
	
	''' <summary>
	''' Translates the caption, the form's top-level controls and every function description. Any
	''' error ends translation silently.
	''' </summary>
	Private Sub AssignLanguage()
		Try
			
			Dim lblLabel As System.Windows.Forms.Control
			Dim efuncFunction As EquationFunction
			
			If moLanguage Is Nothing Then
				moLanguage = New BelviMex.Globalization.Language
				moLanguage.Import(moLanguage.GetSystemLanguagePath)
			End If
			
			Text = moLanguage.Text(Text)
			
			'UPGRADE_WARNING: Control.Controls has a new behavior. Click for more: 'ms-help://MS.VSCC.v160/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' 
			For	Each lblLabel In Controls
				If lblLabel.Name = "bnCharacters" Then
				Else
					lblLabel.Text = moLanguage.Text(lblLabel.Text)
				End If
			Next lblLabel
			
			For	Each efuncFunction In Functions
				efuncFunction.Description = moLanguage.Text(efuncFunction.Description)
			Next efuncFunction
			
		Catch ex As Exception
		End Try
	End Sub
	
	' Loop through the List control and find the Description for the specified
	' function.
	Private Sub lstFunctions_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstFunctions.SelectedIndexChanged
		
		Dim strFunctionKey As String
		Dim ThisFunction As EquationFunction
		
		strFunctionKey = GetFunctionKey(lstFunctions)
		If Len(strFunctionKey) Then
			' Functions must be keyed by FunctionName for this lookup.
			ThisFunction = Functions.Item(strFunctionKey)
			lblDescription.Text = ThisFunction.Description
		End If
		
	End Sub
	
	Private Sub lstFunctions_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstFunctions.DoubleClick
		WriteFunction(GetFunctionKey(lstFunctions))
	End Sub
	
	''' <summary>
	''' Types a function name into txtEquation at the caret. An empty name does nothing.
	''' </summary>
	Private Sub WriteFunction(ByVal FunctionName As String)
		If Len(FunctionName) Then
			txtEquation.Focus()
			If InStr(FunctionName, "(") Then
				' Names that already carry parentheses are sent as given, with the parentheses
				' escaped for SendKeys.
				FunctionName = Replace(FunctionName, "(", "{(}")
				FunctionName = Replace(FunctionName, ")", "{)}")
				SendKeys.Send(FunctionName)
			Else
				' Otherwise an empty pair is appended and the caret moved back inside it, so "ABS"
				' becomes "ABS()" with the caret before ")".
				SendKeys.Send(FunctionName & "{(}{)}{LEFT}")
			End If
		End If
	End Sub
	
	' Get the FunctionName that matches the ListName selected in the list
	Private Function GetFunctionKey(ByVal List As System.Windows.Forms.ListBox) As String
		' Maps the selected display name back to its FunctionName. Returns "" when nothing is
		' selected or nothing matches.
		Dim efuncFunction As EquationFunction
		Dim strSelectedFunc As String
		
		If List.SelectedItem Is Nothing Then
			GetFunctionKey = ""
			Exit Function
		End If
		strSelectedFunc = List.SelectedItem.ToString
		For	Each efuncFunction In Functions
			' The comparison ignores case, and the first match wins if two functions share a
			' listed name.
			If StrComp(strSelectedFunc, efuncFunction.ListedName, CompareMethod.Text) = 0 Then
				GetFunctionKey = efuncFunction.FunctionName
				Exit Function
			End If
		Next efuncFunction
		GetFunctionKey = ""
	End Function
	
	Private Sub lstSpecial_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstSpecial.DoubleClick
		WriteFunction(GetFunctionKey(lstSpecial))
	End Sub
	
	'*************************************************************************************
	'* Name: OKButton_Click
	'* Parameters: Optional
	'*
	'* Purpose: Status check
	'*
	'* Return: None
	'*************************************************************************************
	Private Sub OKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OKButton.Click
		
		Dim bCancel As Boolean
		' Raise event to validate the contents of this equation
		' If the equation contents are valid, then set the properties of the equation
		' object with the new equation setting. If the contents are invalid, then
		' display a message indicating as much
		RaiseEvent ValidateEquation(txtEquation.Text, bCancel)
		' Handlers set bCancel to True to reject the text; the form then stays open. Text that
		' passed becomes Equation and closes the form.
		If Not bCancel Then
			Equation = txtEquation.Text
			OKPressed = True
			Close()
		End If
		
	End Sub

	'*************************************************************************************
	'* Name: CancelButton_Click
	'* Parameters: Optional
	'*
	'* Purpose: Status check
	'*
	'* Return: None
	'*************************************************************************************
	Private Sub CancelButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton_Renamed.Click
		
		OKPressed = False
		
		' Event (Close Form)
		Close()
		
	End Sub
	
	''' <summary>
	''' Cancel is ByRef so a handler can veto the equation.
	''' </summary>
	Public Event ValidateEquation(ByVal Equation As String, ByRef Cancel As Boolean)
	
	'************************************************************************************
	'* Name: LoadFunctionTypes
	'*
	'* Description: Load up function types to filter on their functions
	'************************************************************************************
	Private Sub LoadFunctionTypes()
		
		Dim I As Integer
		Dim f As EquationFunctionType
		
		cboFunctionTypes.Items.Add(moLanguage.Text("2602|<All Items>"))
		
		For I = 1 To FunctionTypes.Count
			f = FunctionTypes.Item(I)
			cboFunctionTypes.Items.Add(moLanguage.Text(f.Name))
		Next I
		
		' Selecting index 0 raises SelectedIndexChanged, which fills lstFunctions, so no separate
		' LoadFunctionList call is needed.
		cboFunctionTypes.SelectedIndex = 0
		
	End Sub
	
	''' <summary>
	''' Only functions with an empty FunctionType go here. LoadFunctionList takes only those with a
	''' type, so each function appears in exactly one list.
	''' </summary>
	Private Sub LoadSpecialList()
		Dim thisfunc As New EquationFunction
		lstSpecial.Items.Clear()
		For	Each thisfunc In Functions
			If Len(thisfunc.FunctionType) = 0 Then
				lstSpecial.Items.Add((thisfunc.ListedName))
			End If
		Next thisfunc
	End Sub
	
	'************************************************************************************
	'* Name: LoadFunctionList
	'*
	'* Description: Load up the listbox with available functions
	'************************************************************************************
	Private Sub LoadFunctionList()
		Dim thisfunc As New EquationFunction
		lstFunctions.Items.Clear()
		For	Each thisfunc In Functions
			If Len(thisfunc.FunctionType) Then
				If (StrComp(thisfunc.FunctionType, CType(cboFunctionTypes.Tag, String), CompareMethod.Text) = 0) Or (cboFunctionTypes.Tag = "") Then
					lstFunctions.Items.Add((thisfunc.ListedName))
				End If
			End If
		Next thisfunc
	End Sub
	
	'************************************************************************************
	'* Name: LocalizeKeys
	'*
	'* Description: Instead of just putting in the localized characters (which look weird)
	'*  put in a tooltip on the button with an equivalent character. This function
	'*  modifies the decimal and thousands separator keys, replacing the . and , with
	'*  whatever is the appropriate thing
	'************************************************************************************
	Private Sub LocalizeKeys()
		
		Dim I As Integer
		Dim sofKey As String
		
		' Only the two separator keys change. Because ButtonClickEvent sends Button.Text, the
		' culture's separators are what get typed.
		For I = 0 To UBound(mbtnButtons)
			sofKey = mbtnButtons(I).Text
			If sofKey = "." Then
				mbtnButtons(I).Text = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
			ElseIf sofKey = "," Then 
				' The "," key takes the number group separator.
				mbtnButtons(I).Text = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator
			End If
		Next I
		
	End Sub
End Class
