#Region " Imports "

Option Explicit On
Option Infer Off

Imports BelviMex.Interop.quameTo
Imports BelviMex.Globalization
Imports System.Windows.Forms

#End Region

Public Class LocationDialog
	Implements dlgLocationSelect_Callback, dlgProperties0_Callback, dlgProperties1_Callback

	' Public

	Public Enum LocationTypes
		''' <summary>
		''' Member order and values matter. Code subtracts one to reach the parent level, checks
		''' ranges with &gt;= and &lt;=, and casts to dlgLocationSelect.LocationTypes by numeric
		''' value. Members must therefore stay in hierarchy order and keep the same numbers as
		''' that enum.
		''' </summary>
		Co
		Div
		Site
		Dept
		Area
		Prut
	End Enum
	''' <summary>
	''' Once DialogTitle is non-empty it is never recomputed, so the first dialog an instance
	''' shows fixes the title for every later one. It is also the caption of the duplicate-name
	''' message boxes.
	''' </summary>
	Public DialogTitle As String = ""

	' Private

#Region " Members "

	' Language and database support
	Private moProperties0 As dlgProperties0
	Private moProperties1 As dlgProperties1
	Private moSelectionDialog As dlgLocationSelect
	Private moLanguage As Globalization.Language
	Private moDatabase As Interop.quameTo.Database

	'Workaround to hold parent location when dialog box is processing
	Private moParentLocation As Object
	''' <summary>
	''' This holds the record being selected, added or edited. Add* replaces it with the new row
	''' object, so after an add it no longer holds the parent.
	''' </summary>
	Private moLocation As Object

	' Used to determine if a table row should be added or edited.
	' If changes are saved, stores type of object being saved.
	' If 'Selections' are made, stores type of object last selected by user.
	Public LocationType As LocationTypes
	''' <summary>
	''' Every Add* and Edit* sets this before its dialog opens, and the Save* callbacks read it.
	''' </summary>
	Private menumAction As ActionType

#End Region

	' Constructor(s)
	Public Sub New(ByVal Database As Object, ByVal Language As Globalization.Language)
		' Database is accepted as Object and passed through ResolveDatabase. A Nothing
		' Language is replaced by a new Language(True).
		moDatabase = DatabaseSupport.ResolveDatabase(Database)
		moLanguage = Language
		If moLanguage Is Nothing Then
			moLanguage = New Globalization.Language(True)
		End If
	End Sub

	' reintroduce a property for the clients
	' to use when setting location.
	Public Property Location() As Object
		Get
			Return moLocation
		End Get
		Set(ByVal value As Object)
			' Only the six location table types are accepted. Nothing fails every TypeOf test
			' and throws as well.
			If TypeOf value Is Interop.quameTo.CoInf OrElse _
			  TypeOf value Is Interop.quameTo.DivInf OrElse _
			  TypeOf value Is Interop.quameTo.SiteInf OrElse _
			  TypeOf value Is Interop.quameTo.DeptInf OrElse _
			  TypeOf value Is Interop.quameTo.AreaInf OrElse _
			  TypeOf value Is Interop.quameTo.PrcsUnt Then
				' This creates a copy of the object with a distinct identity.
				moLocation = _
				  DatabaseSupport.CloneTableObject(value)
			Else
				Throw New System.Exception("Invalid Location Object Type")
			End If
		End Set
	End Property

	'-------------------------------------------------------------------
	'4.5              Property Dialog Support                    Rev: 3.0
	'-------------------------------------------------------------------

	Private Function ResolvePropertiesDialogTitle(ByVal Name As String) As String

		' Sets the dialog box title if one has not already been set
		If DialogTitle = "" Then
			If menumAction = ActionType.AddItem Then
				DialogTitle = _
				  ResolveLocationLabel(LocationType) & ": " & moLanguage.Text("391|Add")
			Else   'ActionType.EditItem
                   ' Edit titles put the name in parentheses after the label and the localized
                   ' Edit text.
                   DialogTitle = String.Concat(ResolveLocationLabel(LocationType), ": ", moLanguage.Text("339|Edit"), " (", Name, ")")
			End If
		End If

		Return DialogTitle
	End Function

	''' <summary>
	''' An unknown value gives an empty label, so an Add title then begins with ": ".
	''' </summary>
	Private Function ResolveLocationLabel(ByVal LocationType As LocationTypes) As String
		Select Case LocationType
			Case LocationTypes.Co
				Return moLanguage.Text("111|Company")
			Case LocationTypes.Div
				Return moLanguage.Text("3971|Division")
			Case LocationTypes.Site
				Return moLanguage.Text("3972|Site")
			Case LocationTypes.Dept
				Return moLanguage.Text("114|Department")
			Case LocationTypes.Area
				Return moLanguage.Text("116|Area")
			Case LocationTypes.Prut
				Return moLanguage.Text("3973|Process Unit")
		End Select

		Return ""
	End Function

	'-------------------------------------------------------------------
	'4.5                   Public Interface                       Rev: 3.0
	'-------------------------------------------------------------------

	Public Function SelectAnyLocation(ByVal Form As Form, ByVal LimitLocation As LocationTypes, ByVal DefaultLocationType As LocationTypes, ByVal LocationID As Integer) As Boolean

		' This is the same as SelectCategory but it shows all six types of location categories
		moSelectionDialog = New dlgLocationSelect(Me, moLanguage)
		If DialogTitle = "" Then
			DialogTitle = moLanguage.Text("3970|Select Location")
		End If
		moSelectionDialog.Text = DialogTitle

		' Sets the type of location to be selected
		moSelectionDialog.SelectionType = dlgLocationSelect.LocationTypes.Any

		' Limits the number of location categories that are displayed
		moSelectionDialog.SelectionLimit = CType( _
		  LimitLocation, dlgLocationSelect.LocationTypes)

		' Set a default selection type and ID if given
		If DefaultLocationType >= LocationTypes.Co And _
		  DefaultLocationType <= LocationTypes.Prut Then
			moSelectionDialog.SelectedType = CType( _
			  DefaultLocationType, dlgLocationSelect.LocationTypes)
			Select Case DefaultLocationType
                   ' LocationID is resolved to a record, and that record's own key is passed.
                   Case Is = LocationTypes.Co : moSelectionDialog.SelectedID = DatabaseSupport.ResolveCoInf(moDatabase, CInt(LocationID)).Co
                   Case Is = LocationTypes.Div : moSelectionDialog.SelectedID = DatabaseSupport.ResolveDivInf(moDatabase, CInt(LocationID)).Div
                   Case Is = LocationTypes.Site : moSelectionDialog.SelectedID = DatabaseSupport.ResolveSiteInf(moDatabase, CInt(LocationID)).Site
                   Case Is = LocationTypes.Dept : moSelectionDialog.SelectedID = DatabaseSupport.ResolveDeptInf(moDatabase, CInt(LocationID)).Dept
                   Case Is = LocationTypes.Area : moSelectionDialog.SelectedID = DatabaseSupport.ResolveAreaInf(moDatabase, CInt(LocationID)).Area
                   Case Is = LocationTypes.Prut : moSelectionDialog.SelectedID = DatabaseSupport.ResolvePrcsUnt(moDatabase, CInt(LocationID)).Prut
			End Select
		End If

		' Bring up the dialog
		Dim rResult As DialogResult
		rResult = moSelectionDialog.ShowDialog()
		moSelectionDialog.Dispose()

		' If the OK button was pressed, update the objects and return true
		If rResult = DialogResult.OK Then
			' Update the location type with what the user has selected
			LocationType = CType( _
			  moSelectionDialog.SelectedType, LocationTypes)

			' Update the object based on the selected location type
			Select Case moSelectionDialog.SelectedType
				Case dlgLocationSelect.LocationTypes.Co
					moLocation = DatabaseSupport.ResolveCoInf(moDatabase, moSelectionDialog.SelectedID)
				Case dlgLocationSelect.LocationTypes.Div
					moLocation = DatabaseSupport.ResolveDivInf(moDatabase, moSelectionDialog.SelectedID)
				Case dlgLocationSelect.LocationTypes.Site
					moLocation = DatabaseSupport.ResolveSiteInf(moDatabase, moSelectionDialog.SelectedID)
				Case dlgLocationSelect.LocationTypes.Dept
					moLocation = DatabaseSupport.ResolveDeptInf(moDatabase, moSelectionDialog.SelectedID)
				Case dlgLocationSelect.LocationTypes.Area
					moLocation = DatabaseSupport.ResolveAreaInf(moDatabase, moSelectionDialog.SelectedID)
				Case dlgLocationSelect.LocationTypes.Prut
					moLocation = DatabaseSupport.ResolvePrcsUnt(moDatabase, moSelectionDialog.SelectedID)
				' A type outside the six returns False as if cancelled, but LocationType has
				' already been overwritten by this point.
				Case Else
					Return False
			End Select

			' Returns the value to indicate if the "OK" button was pressed.
			Return True
		End If

		' Returns the value to indicate if the "OK" button was pressed.
		Return False
	End Function

	''' <summary>
	''' The record is loaded first so the overload can highlight it. A type that matches no case
	''' leaves Location as it was.
	''' </summary>
	Public Function SelectCategory(ByVal Form As Form, ByVal LocationType As LocationTypes, ByVal LocationID As Integer) As Boolean

		Select Case LocationType
			Case LocationTypes.Co
				moLocation = DatabaseSupport.ResolveCoInf(moDatabase, LocationID)
			Case LocationTypes.Div
				moLocation = DatabaseSupport.ResolveDivInf(moDatabase, LocationID)
			Case LocationTypes.Site
				moLocation = DatabaseSupport.ResolveSiteInf(moDatabase, LocationID)
			Case LocationTypes.Dept
				moLocation = DatabaseSupport.ResolveDeptInf(moDatabase, LocationID)
			Case LocationTypes.Area
				moLocation = DatabaseSupport.ResolveAreaInf(moDatabase, LocationID)
			Case LocationTypes.Prut
				moLocation = DatabaseSupport.ResolvePrcsUnt(moDatabase, LocationID)
		End Select
		Return SelectCategory(Form, LocationType)
	End Function

	''' <summary>
	''' The parameter LocationType hides the public field of the same name, so this overload
	''' never changes the field. Only SelectAnyLocation and the Show*Properties methods set it.
	''' Type, selected type and limit are all set to one category, so only that level can be
	''' picked.
	''' </summary>
	Public Function SelectCategory(ByVal Form As Form, ByVal LocationType As LocationTypes) As Boolean

		' Do not want this process to refresh the Parent Location like the Properties 
		' dialog boxes. The Parent Location should only update from the properties dialogs 
		' that come from editing it, adding a row of data.
           moSelectionDialog = New dlgLocationSelect(Me, moLanguage)

		If DialogTitle = "" Then
			' Sets the dialog box title if one has not already been set.
			DialogTitle = moLanguage.Text("3970|Select Location: ") & ResolveLocationLabel(LocationType)
		End If
		moSelectionDialog.Text = DialogTitle

		' Set the limits of the location categories that are displayed
		moSelectionDialog.SelectionType = CType( _
		  LocationType, dlgLocationSelect.LocationTypes)
		moSelectionDialog.SelectedType = CType( _
		  LocationType, dlgLocationSelect.LocationTypes)
		moSelectionDialog.SelectionLimit = CType( _
		  LocationType, dlgLocationSelect.LocationTypes)

		' Highlight the selected item from the Existing Location
		Try
			Select Case LocationType
				' A Location of the wrong type or a Nothing Location both land in the Catch
				' below, and no node is preselected.
				Case Is = LocationTypes.Co : moSelectionDialog.SelectedID = CType(moLocation, CoInf).Co
				Case Is = LocationTypes.Div : moSelectionDialog.SelectedID = CType(moLocation, DivInf).Div
				Case Is = LocationTypes.Site : moSelectionDialog.SelectedID = CType(moLocation, SiteInf).Site
				Case Is = LocationTypes.Dept : moSelectionDialog.SelectedID = CType(moLocation, DeptInf).Dept
				Case Is = LocationTypes.Area : moSelectionDialog.SelectedID = CType(moLocation, AreaInf).Area
				Case Is = LocationTypes.Prut : moSelectionDialog.SelectedID = CType(moLocation, PrcsUnt).Prut
			End Select
		Catch ex As Exception
			' This case will occur when Location does not contain an existing location
		End Try

		' Bring up the dialog
		Dim rResult As DialogResult
		rResult = moSelectionDialog.ShowDialog()
		moSelectionDialog.Dispose()

		' If the OK button was pressed, update the objects and return true
		If rResult = DialogResult.OK Then
			' Update the object based on the selected location type
			Select Case LocationType
				' On OK, Location is replaced by a freshly resolved record rather than the
				' clone passed in.
				Case LocationTypes.Co
					moLocation = DatabaseSupport.ResolveCoInf(moDatabase, moSelectionDialog.SelectedID)
				Case LocationTypes.Div
					moLocation = DatabaseSupport.ResolveDivInf(moDatabase, moSelectionDialog.SelectedID)
				Case LocationTypes.Site
					moLocation = DatabaseSupport.ResolveSiteInf(moDatabase, moSelectionDialog.SelectedID)
				Case LocationTypes.Dept
					moLocation = DatabaseSupport.ResolveDeptInf(moDatabase, moSelectionDialog.SelectedID)
				Case LocationTypes.Area
					moLocation = DatabaseSupport.ResolveAreaInf(moDatabase, moSelectionDialog.SelectedID)
				Case LocationTypes.Prut
					moLocation = DatabaseSupport.ResolvePrcsUnt(moDatabase, moSelectionDialog.SelectedID)
			End Select
			' Returns the value to indicate if the "OK" button was pressed.
			Return True
		End If

		' Returns the value to indicate if the "OK" button was pressed.
		Return False
	End Function

	Public Function AddCompany(ByVal Form As Form) As Boolean
		menumAction = ActionType.AddItem

		Dim oNewCoInf As Interop.quameTo.CoInf
		oNewCoInf = New Interop.quameTo.CoInf()

		' Make sure the fctr is inheriting from it's parent
           If TypeOf (moLocation) Is Interop.quameTo.CoInf Then
               oNewCoInf.Fctr = CType(moLocation, Interop.quameTo.CoInf).Fctr
           Else
               oNewCoInf.Fctr = 1.0
           End If

		moLocation = oNewCoInf
		Return ShowCompanyProperties(Form)
	End Function

	Public Function EditCompany(ByVal Form As Form, ByVal ID As Integer) As Boolean
		' If ID is specified, find the particular object
		menumAction = ActionType.EditItem
		' An ID of 0 edits the object already held in Location. A nonzero ID replaces Location
		' with that record.
		If ID <> 0 Then
			moLocation = DatabaseSupport.ResolveCoInf(moDatabase, ID)
		End If

		' Return false if location does not resolve to the correct object type.
		Dim oCoInf As Interop.quameTo.CoInf
		oCoInf = TryCast(moLocation, Interop.quameTo.CoInf)
		If oCoInf Is Nothing Then
			Throw New System.Exception("Invalid Location Object")
		End If
		If oCoInf.Co = 0 Then
			' Both checks throw rather than return False, so callers must be ready to catch.
			Throw New System.Exception("Invalid ID")
		End If

		Return ShowCompanyProperties(Form)
	End Function

	Private Function ShowCompanyProperties(ByVal Form As Form) As Boolean

		LocationType = LocationTypes.Co
		' Companies use dlgProperties0, which has no category field. RefreshLocation writes to
		' moProperties1, so it is not called on this path.
		moProperties0 = New dlgProperties0(Me, moLanguage)

		Dim oCoInf As Interop.quameTo.CoInf
		oCoInf = CType(moLocation, CoInf)
		' The title is built from the stored name before the fields are filled, so an edit
		' title keeps the old name even after the user changes it.
		moProperties0.Text = ResolvePropertiesDialogTitle(oCoInf.Name)
		moProperties0.txtName.Text = oCoInf.Name
		moProperties0.txtDescription.Text = oCoInf.Text
		moProperties0.txtAbbreviation.Text = oCoInf.Abbr
		moProperties0.txtFactor.Text = CStr(oCoInf.Fctr)
		oCoInf = Nothing

		' Returns True only when the dialog closes with OK.
		Try
			Return (moProperties0.ShowDialog(Form) = DialogResult.OK)
		Finally
			moProperties0.Dispose()
		End Try
	End Function

	''' <summary>
	''' Location is handled in one of three ways. A company becomes the parent of a blank
	''' division. An existing division is kept as it is, so its fields prefill the form.
	''' Anything else, including Nothing, gives a blank division with only Fctr set. The factor
	''' always starts at 1.0 and is not taken from the parent.
	''' </summary>
	Public Function AddDivision(ByVal Form As Form) As Boolean
		menumAction = ActionType.AddItem

		' If a parent location is not specified, then create a new object
		If TypeOf moLocation Is Interop.quameTo.CoInf Then
			' Create new DivInf object
			Dim oNewDivInf As Interop.quameTo.DivInf
			oNewDivInf = New Interop.quameTo.DivInf()

			' Make sure the Co & Fctr is inheriting from it's parent
			oNewDivInf.Co = CType(moLocation, Interop.quameTo.CoInf).Co
			oNewDivInf.Fctr = 1.0

			moLocation = oNewDivInf
		ElseIf Not (TypeOf moLocation Is Interop.quameTo.DivInf) Then
			moLocation = New Interop.quameTo.DivInf()
			CType(moLocation, Interop.quameTo.DivInf).Fctr = 1.0
		End If

		Return ShowDivisionProperties(Form)
	End Function

	Public Function EditDivision(ByVal Form As Form, ByVal ID As Integer) As Boolean
		' If ID is specified, find the particular object
		menumAction = ActionType.EditItem
		If ID <> 0 Then
			moLocation = DatabaseSupport.ResolveDivInf(moDatabase, ID)
		End If

		' Return false if location does not resolve to the correct object type.
		Dim oDivInf As Interop.quameTo.DivInf
		oDivInf = TryCast(moLocation, Interop.quameTo.DivInf)
		If oDivInf Is Nothing Then
			Throw New System.Exception("Invalid Location Object")
		End If
		If oDivInf.Div = 0 Then
			Throw New System.Exception("Invalid ID")
		End If

           Return ShowDivisionProperties(Form)
       End Function

	Private Function ShowDivisionProperties(ByVal Form As Form) As Boolean

		LocationType = LocationTypes.Div
		moProperties1 = New dlgProperties1(Me, moLanguage)

		Dim oDivInf As Interop.quameTo.DivInf
		oDivInf = CType(moLocation, DivInf)
		moProperties1.Text = ResolvePropertiesDialogTitle(oDivInf.Name)
		' The parent is looked up from the division's stored Co. It must be set before
		' RefreshLocation displays it, and moProperties1 must already exist at that point.
		moParentLocation = DatabaseSupport.ResolveCoInf(moDatabase, oDivInf.Co)
		RefreshLocation()
		moProperties1.txtName.Text = oDivInf.Name
		moProperties1.txtDescription.Text = oDivInf.Text
		moProperties1.txtAbbreviation.Text = oDivInf.Abbr
		moProperties1.txtFactor.Text = CStr(oDivInf.Fctr)
		oDivInf = Nothing

		Try
			Return (moProperties1.ShowDialog(Form) = DialogResult.OK)
		Finally
			moProperties1.Dispose()
		End Try
	End Function

	Public Function AddSite(ByVal Form As Form) As Boolean
		menumAction = ActionType.AddItem

		If TypeOf moLocation Is Interop.quameTo.DivInf Then
			' Create new SiteInf object
			Dim oNewSiteInf As Interop.quameTo.SiteInf
			oNewSiteInf = New Interop.quameTo.SiteInf()

			' Make sure the Div & Fctr is inheriting from it's parent
			oNewSiteInf.Div = CType(moLocation, Interop.quameTo.DivInf).Div
			oNewSiteInf.Fctr = 1.0

			moLocation = oNewSiteInf
		ElseIf Not (TypeOf moLocation Is Interop.quameTo.SiteInf) Then
			moLocation = New Interop.quameTo.SiteInf()
			CType(moLocation, Interop.quameTo.SiteInf).Fctr = 1.0
		End If

		Return ShowSiteProperties(Form)
	End Function

	Public Function EditSite(ByVal Form As Form, ByVal ID As Integer) As Boolean
		' If ID is specified, find the particular object
		menumAction = ActionType.EditItem
		If ID <> 0 Then
			moLocation = DatabaseSupport.ResolveSiteInf(moDatabase, ID)
		End If

		' Return false if location does not resolve to the correct object type.
		Dim oSiteInf As Interop.quameTo.SiteInf
		oSiteInf = TryCast(moLocation, Interop.quameTo.SiteInf)
		If oSiteInf Is Nothing Then
			Throw New System.Exception("Invalid Location Object")
		End If
		If oSiteInf.Div = 0 Then
			Throw New System.Exception("Invalid ID")
		End If

           Return ShowSiteProperties(Form)
       End Function

	Private Function ShowSiteProperties(ByVal Form As Form) As Boolean

		LocationType = LocationTypes.Site
		moProperties1 = New dlgProperties1(Me, moLanguage)

		Dim oSiteInf As Interop.quameTo.SiteInf
		oSiteInf = CType(moLocation, SiteInf)
		moProperties1.Text = ResolvePropertiesDialogTitle(oSiteInf.Name)
		moParentLocation = DatabaseSupport.ResolveDivInf(moDatabase, oSiteInf.Div)
		RefreshLocation()
		moProperties1.txtName.Text = oSiteInf.Name
		moProperties1.txtDescription.Text = oSiteInf.Text
		moProperties1.txtAbbreviation.Text = oSiteInf.Abbr
		moProperties1.txtFactor.Text = CStr(oSiteInf.Fctr)
		oSiteInf = Nothing

		Try
			Return (moProperties1.ShowDialog(Form) = DialogResult.OK)
		Finally
			moProperties1.Dispose()
		End Try
	End Function

	Public Function AddDepartment(ByVal Form As Form) As Boolean
		menumAction = ActionType.AddItem

		If TypeOf moLocation Is Interop.quameTo.SiteInf Then
			' Create new DeptInf object
			Dim oNewDeptInf As Interop.quameTo.DeptInf
			oNewDeptInf = New Interop.quameTo.DeptInf()

			' Make sure the Site & Fctr is inheriting from it's parent
			oNewDeptInf.Site = CType(moLocation, Interop.quameTo.SiteInf).Site
			oNewDeptInf.Fctr = 1.0

			moLocation = oNewDeptInf
		ElseIf Not (TypeOf moLocation Is Interop.quameTo.DeptInf) Then
			moLocation = New Interop.quameTo.DeptInf()
			CType(moLocation, Interop.quameTo.DeptInf).Fctr = 1.0
		End If

		Return ShowDepartmentProperties(Form)
	End Function

	Public Function EditDepartment(ByVal Form As Form, ByVal ID As Integer) As Boolean
		' If ID is specified, find the particular object
		menumAction = ActionType.EditItem
		If ID <> 0 Then
			moLocation = DatabaseSupport.ResolveDeptInf(moDatabase, ID)
		End If

		' Return false if location does not resolve to the correct object type.
		Dim oDeptInf As Interop.quameTo.DeptInf
		oDeptInf = TryCast(moLocation, Interop.quameTo.DeptInf)
		If oDeptInf Is Nothing Then
			Throw New System.Exception("Invalid Location Object")
		End If
		If oDeptInf.Dept = 0 Then
			Throw New System.Exception("Invalid ID")
		End If

           Return ShowDepartmentProperties(Form)
       End Function

	Private Function ShowDepartmentProperties(ByVal Form As Form) As Boolean

		LocationType = LocationTypes.Dept
		moProperties1 = New dlgProperties1(Me, moLanguage)

		Dim oDeptInf As Interop.quameTo.DeptInf
		oDeptInf = CType(moLocation, DeptInf)
		moProperties1.Text = ResolvePropertiesDialogTitle(oDeptInf.Name)
		moParentLocation = DatabaseSupport.ResolveSiteInf(moDatabase, oDeptInf.Site)
		RefreshLocation()
		moProperties1.txtName.Text = oDeptInf.Name
		moProperties1.txtDescription.Text = oDeptInf.Text
		moProperties1.txtAbbreviation.Text = oDeptInf.Abbr
		moProperties1.txtFactor.Text = CStr(oDeptInf.Fctr)
		oDeptInf = Nothing

		Try
			Return (moProperties1.ShowDialog(Form) = DialogResult.OK)
		Finally
			moProperties1.Dispose()
		End Try
	End Function

	Public Function AddArea(ByVal Form As Form) As Boolean
		menumAction = ActionType.AddItem

		If TypeOf moLocation Is Interop.quameTo.DeptInf Then
			' Create new AreaInf object
			Dim oNewAreaInf As Interop.quameTo.AreaInf
			oNewAreaInf = New Interop.quameTo.AreaInf()

			' Make sure the Dept & Fctr is inheriting from it's parent
			oNewAreaInf.Dept = CType(moLocation, Interop.quameTo.DeptInf).Dept
			oNewAreaInf.Fctr = 1.0

			moLocation = oNewAreaInf
		ElseIf Not (TypeOf moLocation Is Interop.quameTo.AreaInf) Then
			moLocation = New Interop.quameTo.AreaInf()
			CType(moLocation, Interop.quameTo.AreaInf).Fctr = 1.0
		End If

		Return ShowAreaProperties(Form)
	End Function

	Public Function EditArea(ByVal Form As Form, ByVal ID As Integer) As Boolean
		' If ID is specified, find the particular object
		menumAction = ActionType.EditItem
		If ID <> 0 Then
			moLocation = DatabaseSupport.ResolveAreaInf(moDatabase, ID)
		End If

		' Return false if location does not resolve to the correct object type.
		Dim oAreaInf As Interop.quameTo.AreaInf
		oAreaInf = TryCast(moLocation, Interop.quameTo.AreaInf)
		If oAreaInf Is Nothing Then
			Throw New System.Exception("Invalid Location Object")
		End If
		If oAreaInf.Area = 0 Then
			Throw New System.Exception("Invalid ID")
		End If

           Return ShowAreaProperties(Form)
       End Function

	Private Function ShowAreaProperties(ByVal Form As Form) As Boolean

		LocationType = LocationTypes.Area
		moProperties1 = New dlgProperties1(Me, moLanguage)

		Dim oAreaInf As Interop.quameTo.AreaInf
		oAreaInf = CType(moLocation, AreaInf)
		moProperties1.Text = ResolvePropertiesDialogTitle(oAreaInf.Name)
		moParentLocation = DatabaseSupport.ResolveDeptInf(moDatabase, oAreaInf.Dept)
		RefreshLocation()
		moProperties1.txtName.Text = oAreaInf.Name
		moProperties1.txtDescription.Text = oAreaInf.Text
		moProperties1.txtAbbreviation.Text = oAreaInf.Abbr
		moProperties1.txtFactor.Text = CStr(oAreaInf.Fctr)
		oAreaInf = Nothing

		Try
			Return (moProperties1.ShowDialog(Form) = DialogResult.OK)
		Finally
			moProperties1.Dispose()
		End Try
	End Function

	Public Function AddProcessUnit(ByVal Form As Form) As Boolean
		menumAction = ActionType.AddItem

		If TypeOf moLocation Is Interop.quameTo.AreaInf Then
			' Create new PrcsUnt object
			Dim oNewPrcsUnt As Interop.quameTo.PrcsUnt
			oNewPrcsUnt = New Interop.quameTo.PrcsUnt()

			' Make sure the Area & Fctr is inheriting from it's parent
			oNewPrcsUnt.Area = CType(moLocation, Interop.quameTo.AreaInf).Area
			oNewPrcsUnt.Fctr = 1.0

			moLocation = oNewPrcsUnt
		ElseIf Not (TypeOf moLocation Is Interop.quameTo.PrcsUnt) Then
			moLocation = New Interop.quameTo.PrcsUnt()
			CType(moLocation, Interop.quameTo.PrcsUnt).Fctr = 1.0
		End If

		Return ShowProcessUnitProperties(Form)
	End Function

	Public Function EditProcessUnit(ByVal Form As Form, ByVal ID As Integer) As Boolean
		' If ID is specified, find the particular object
		menumAction = ActionType.EditItem
		If ID <> 0 Then
			moLocation = DatabaseSupport.ResolvePrcsUnt(moDatabase, ID)
		End If

		' Return false if location does not resolve to the correct object type.
		Dim oPrcsUnt As Interop.quameTo.PrcsUnt
		oPrcsUnt = TryCast(moLocation, Interop.quameTo.PrcsUnt)
		If oPrcsUnt Is Nothing Then
			Throw New System.Exception("Invalid Location Object")
		End If
		If oPrcsUnt.Prut = 0 Then
			Throw New System.Exception("Invalid ID")
		End If

           Return ShowProcessUnitProperties(Form)
       End Function

	Private Function ShowProcessUnitProperties(ByVal Form As Form) As Boolean

		LocationType = LocationTypes.Prut
           moProperties1 = New dlgProperties1(Me, moLanguage)

		Dim oPrcsUnt As Interop.quameTo.PrcsUnt
		oPrcsUnt = CType(moLocation, PrcsUnt)
		moProperties1.Text = ResolvePropertiesDialogTitle(oPrcsUnt.Name)
		moParentLocation = DatabaseSupport.ResolveAreaInf(moDatabase, oPrcsUnt.Area)
		RefreshLocation()
		moProperties1.txtName.Text = oPrcsUnt.Name
		moProperties1.txtDescription.Text = oPrcsUnt.Text
		moProperties1.txtAbbreviation.Text = oPrcsUnt.Abbr
		moProperties1.txtFactor.Text = CStr(oPrcsUnt.Fctr)
           oPrcsUnt = Nothing

		Try
			Return (moProperties1.ShowDialog(Form) = DialogResult.OK)
		Finally
			moProperties1.Dispose()
		End Try
	End Function

#Region "4.5          dlgLocationSelect.vb Requirements         Rev: 3.0"

	''' <summary>
	''' Companies are always listed, and each lower level is loaded only when SelectionLimit
	''' reaches it. Levels load top-down with each row's parent key, so a parent level is always
	''' added before the level that points to it. Rows within a level arrive sorted by name.
	''' </summary>
	Friend Sub Refresh() Implements BelviMex.ProFicient.PF4Dialogs.dlgLocationSelect_Callback.Refresh
		moSelectionDialog.ClearTree()

		' Company
		Dim oCoInf As Interop.quameTo.CoInf
		oCoInf = New Interop.quameTo.CoInf()
		oCoInf.Buffer = 10000
		oCoInf.NameFlag = Interop.quameTo.SQLFlagConstants.OrderByAscending
		If oCoInf.Find(moDatabase) Then
			' Do...Loop While handles the row found by Find once before asking NextRec for
			' more.
			Do
				moSelectionDialog.AddLocation(dlgLocationSelect.LocationTypes.Co, oCoInf.Name, oCoInf.Co, 0)
			Loop While oCoInf.NextRec
		End If

		' Division
		If moSelectionDialog.SelectionLimit >= dlgLocationSelect.LocationTypes.Div Then
			Dim oDivInf As Interop.quameTo.DivInf
			oDivInf = New Interop.quameTo.DivInf()
			oDivInf.Buffer = 10000
			oDivInf.NameFlag = Interop.quameTo.SQLFlagConstants.OrderByAscending
			If oDivInf.Find(moDatabase) Then
				Do
					moSelectionDialog.AddLocation(dlgLocationSelect.LocationTypes.Div, oDivInf.Name, oDivInf.Div, oDivInf.Co)
				Loop While oDivInf.NextRec
			End If
		End If

		' Site
		If moSelectionDialog.SelectionLimit >= dlgLocationSelect.LocationTypes.Site Then
			Dim oSiteInf As Interop.quameTo.SiteInf
			oSiteInf = New Interop.quameTo.SiteInf()
			oSiteInf.Buffer = 10000
			oSiteInf.NameFlag = Interop.quameTo.SQLFlagConstants.OrderByAscending
			If oSiteInf.Find(moDatabase) Then
				Do
					moSelectionDialog.AddLocation(dlgLocationSelect.LocationTypes.Site, oSiteInf.Name, oSiteInf.Site, oSiteInf.Div)
				Loop While oSiteInf.NextRec
			End If
		End If

		' Department
		If moSelectionDialog.SelectionLimit >= dlgLocationSelect.LocationTypes.Dept Then
			Dim oDeptInf As Interop.quameTo.DeptInf
			oDeptInf = New Interop.quameTo.DeptInf()
			oDeptInf.Buffer = 10000
			oDeptInf.NameFlag = Interop.quameTo.SQLFlagConstants.OrderByAscending
			If oDeptInf.Find(moDatabase) Then
				Do
					moSelectionDialog.AddLocation(dlgLocationSelect.LocationTypes.Dept, oDeptInf.Name, oDeptInf.Dept, oDeptInf.Site)
				Loop While oDeptInf.NextRec
			End If
		End If

		' Area
		If moSelectionDialog.SelectionLimit >= dlgLocationSelect.LocationTypes.Area Then
			Dim oAreaInf As Interop.quameTo.AreaInf
			oAreaInf = New Interop.quameTo.AreaInf()
			oAreaInf.Buffer = 10000
			oAreaInf.NameFlag = Interop.quameTo.SQLFlagConstants.OrderByAscending
			If oAreaInf.Find(moDatabase) Then
				Do
					moSelectionDialog.AddLocation(dlgLocationSelect.LocationTypes.Area, oAreaInf.Name, oAreaInf.Area, oAreaInf.Dept)
				Loop While oAreaInf.NextRec
			End If
		End If

		' Process Unit
		If moSelectionDialog.SelectionLimit >= dlgLocationSelect.LocationTypes.Prut Then
			Dim oPrcsUnt As Interop.quameTo.PrcsUnt
			oPrcsUnt = New Interop.quameTo.PrcsUnt()
			oPrcsUnt.Buffer = 10000
			oPrcsUnt.NameFlag = Interop.quameTo.SQLFlagConstants.OrderByAscending
			If oPrcsUnt.Find(moDatabase) Then
				Do
					moSelectionDialog.AddLocation(dlgLocationSelect.LocationTypes.Prut, oPrcsUnt.Name, oPrcsUnt.Prut, oPrcsUnt.Area)
				Loop While oPrcsUnt.NextRec
			End If
		End If
	End Sub

	''' <summary>
	''' A fresh LocationDialog does the add so that this instance's state, which backs the open
	''' selection dialog, is not overwritten. The selected node becomes its Location. If that
	''' node is one level above Type, it serves as the parent. If it is of Type itself, its
	''' fields prefill the form. Otherwise the add starts blank. For a company, only the
	''' selected company's factor is reused.
	''' </summary>
	Friend Sub Add(ByVal Type As LocationTypes, ByVal SelectedType As LocationTypes, ByVal SelectedID As Integer) Implements BelviMex.ProFicient.PF4Dialogs.dlgLocationSelect_Callback.Add

		Dim NewLocationDialog As LocationDialog
		NewLocationDialog = New LocationDialog(moDatabase, moLanguage)

		' Turn the SelectionType and SelectedID into a CoInf, DivInf, etc... Location Object
		Select Case SelectedType
			Case LocationTypes.Co : NewLocationDialog.Location = DatabaseSupport.ResolveCoInf(moDatabase, SelectedID)
			Case LocationTypes.Div : NewLocationDialog.Location = DatabaseSupport.ResolveDivInf(moDatabase, SelectedID)
			Case LocationTypes.Site : NewLocationDialog.Location = DatabaseSupport.ResolveSiteInf(moDatabase, SelectedID)
			Case LocationTypes.Dept : NewLocationDialog.Location = DatabaseSupport.ResolveDeptInf(moDatabase, SelectedID)
			Case LocationTypes.Area : NewLocationDialog.Location = DatabaseSupport.ResolveAreaInf(moDatabase, SelectedID)
               Case LocationTypes.Prut : NewLocationDialog.Location = DatabaseSupport.ResolvePrcsUnt(moDatabase, SelectedID)
		End Select

		Select Case Type
			Case LocationTypes.Co
				If NewLocationDialog.AddCompany(moSelectionDialog) Then
					' The new key is read back from the child dialog's Location after the add,
					' and the tree is then rebuilt so the new entry can be selected.
					moSelectionDialog.SelectedID = CType(NewLocationDialog.Location, CoInf).Co
					moSelectionDialog.SelectedType = dlgLocationSelect.LocationTypes.Co
					moSelectionDialog.mnuRefresh.PerformClick()
				End If


			Case LocationTypes.Div
				If NewLocationDialog.AddDivision(moSelectionDialog) Then
					moSelectionDialog.SelectedID = CType(NewLocationDialog.Location, DivInf).Div
					moSelectionDialog.SelectedType = dlgLocationSelect.LocationTypes.Div
					moSelectionDialog.mnuRefresh.PerformClick()
				End If

			Case LocationTypes.Site
				If NewLocationDialog.AddSite(moSelectionDialog) Then
					moSelectionDialog.SelectedID = CType(NewLocationDialog.Location, SiteInf).Site
					moSelectionDialog.SelectedType = dlgLocationSelect.LocationTypes.Site
					moSelectionDialog.mnuRefresh.PerformClick()
				End If

			Case LocationTypes.Dept
				If NewLocationDialog.AddDepartment(moSelectionDialog) Then
					moSelectionDialog.SelectedID = CType(NewLocationDialog.Location, DeptInf).Dept
					moSelectionDialog.SelectedType = dlgLocationSelect.LocationTypes.Dept
					moSelectionDialog.mnuRefresh.PerformClick()
				End If

			Case LocationTypes.Area
				If NewLocationDialog.AddArea(moSelectionDialog) Then
					moSelectionDialog.SelectedID = CType(NewLocationDialog.Location, AreaInf).Area
					moSelectionDialog.SelectedType = dlgLocationSelect.LocationTypes.Area
					moSelectionDialog.mnuRefresh.PerformClick()
				End If

			Case LocationTypes.Prut
				If NewLocationDialog.AddProcessUnit(moSelectionDialog) Then
					moSelectionDialog.SelectedID = CType(NewLocationDialog.Location, PrcsUnt).Prut
					moSelectionDialog.SelectedType = dlgLocationSelect.LocationTypes.Prut
					moSelectionDialog.mnuRefresh.PerformClick()
				End If

		End Select
	End Sub

	''' <summary>
	''' Each Edit* receives the key of the resolved record. If that key is 0, Edit* falls back
	''' to the new instance's Location, which is Nothing, and throws "Invalid Location Object".
	''' The tree is rebuilt only when the edit returns True.
	''' </summary>
	Friend Sub Edit(ByVal SelectedType As LocationTypes, ByVal SelectedID As Integer) Implements BelviMex.ProFicient.PF4Dialogs.dlgLocationSelect_Callback.Edit

		' Turn the SelectionType and SelectedID into a CoInf, DivInf, etc... Location Object
		Dim EditLocationDialog As LocationDialog
		EditLocationDialog = New LocationDialog(moDatabase, moLanguage)

		Dim ReturnValue As Boolean = False
		Select Case SelectedType
			Case LocationTypes.Co : ReturnValue = EditLocationDialog.EditCompany(moSelectionDialog, DatabaseSupport.ResolveCoInf(moDatabase, SelectedID).Co)
			Case LocationTypes.Div : ReturnValue = EditLocationDialog.EditDivision(moSelectionDialog, DatabaseSupport.ResolveDivInf(moDatabase, SelectedID).Div)
			Case LocationTypes.Site : ReturnValue = EditLocationDialog.EditSite(moSelectionDialog, DatabaseSupport.ResolveSiteInf(moDatabase, SelectedID).Site)
			Case LocationTypes.Dept : ReturnValue = EditLocationDialog.EditDepartment(moSelectionDialog, DatabaseSupport.ResolveDeptInf(moDatabase, SelectedID).Dept)
			Case LocationTypes.Area : ReturnValue = EditLocationDialog.EditArea(moSelectionDialog, DatabaseSupport.ResolveAreaInf(moDatabase, SelectedID).Area)
               Case LocationTypes.Prut : ReturnValue = EditLocationDialog.EditProcessUnit(moSelectionDialog, DatabaseSupport.ResolvePrcsUnt(moDatabase, SelectedID).Prut)
		End Select

		If ReturnValue Then
			moSelectionDialog.mnuRefresh.PerformClick()
		End If
	End Sub

#End Region

#Region "4.5          dlgProperties0.vb Requirements            Rev: 3.0"

	' Description: This routine shall save the action specified by the user's new 
	'	company location entry.
	' Inputs:
	'	menumAction - flag used to determine if this is an ADD or EDIT
	Friend Function SaveCompany() As Boolean Implements dlgProperties0_Callback.Save

		' If the user is editing the current object, and they want to
		' change its name, make sure that the new name is not a duplicate
		If ((menumAction = ActionType.AddItem) OrElse _
		  (StrComp(CType(moLocation, Interop.quameTo.CoInf).Name, moProperties0.txtName.Text, CompareMethod.Text) <> 0)) AndAlso DatabaseSupport.ResolveCoInf(moDatabase, moProperties0.txtName.Text).Co <> 0 Then
			' Put up a dialog box and stay on the page.
			MsgBox(moLanguage.Text("6580|Name already exists: ") & moProperties0.txtName.Text, MsgBoxStyle.Critical, DialogTitle)
			' This is reached on an add, or on an edit whose name differs ignoring case, when
			' a company with that name already exists. Renaming "plant a" to "Plant A" skips
			' the lookup. The company lookup covers every company, with no parent to narrow
			' it.
			Return False
		End If

		Dim lTargetFctr As Double
		' Any text that does not parse, including an empty box, saves a factor of 1. Parsing
		' follows the current culture and accepts group separators, so under en-US "1,5" reads
		' as 15, not 1.5.
		If Not Double.TryParse(moProperties0.txtFactor.Text, lTargetFctr) Then
			lTargetFctr = 1
		End If

		Dim oCoinf As Interop.quameTo.CoInf
		oCoinf = CType(moLocation, Interop.quameTo.CoInf)
		oCoinf.Name = moProperties0.txtName.Text
		oCoinf.Text = moProperties0.txtDescription.Text
		oCoinf.Abbr = moProperties0.txtAbbreviation.Text
		oCoinf.Fctr = lTargetFctr
		If menumAction = ActionType.AddItem Then
			Return oCoinf.Add(moDatabase)
		End If
		' The key flagged WhereEqual selects the row, and Edit writes only the fields flagged
		' UpdateField. A new field shown in the dialog needs a flag here too.
		oCoinf.CoFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
		oCoinf.NameFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oCoinf.TextFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oCoinf.AbbrFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oCoinf.FctrFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		Return oCoinf.Edit(moDatabase)
	End Function

#End Region

#Region "4.5          dlgProperties1.vb Requirements            Rev: 3.0"

	' Description: This routine shall save the action specified by the user's new 
	'	company, division, site, department, or area location entry in dlgProperties1
	' Inputs:
	'	menumAction - flag used to determine if this is an ADD or EDIT
	Friend Function SaveOtherLocations() As Object Implements dlgProperties1_Callback.Save
		' Determine what location type is to be dealt with
		Select Case LocationType
			' Companies are saved through dlgProperties0, so Co and unknown types fall through
			' to False. The Boolean results are returned boxed as Object.
			Case LocationTypes.Div : Return SaveDivision()
			Case LocationTypes.Site : Return SaveSite()
			Case LocationTypes.Dept : Return SaveDepartment()
			Case LocationTypes.Area : Return SaveArea()
			Case LocationTypes.Prut : Return SaveProcessUnit()
		End Select
		Return False
	End Function

	' Description: This routine shall save the action specified by the user's new
	'	company division entry.
	' Inputs:
	'	menumAction - flag used to determine if this is an ADD or EDIT
	Private Function SaveDivision() As Boolean

		' Get the Co Number associated with the Parent Location
		Dim oParent As Interop.quameTo.CoInf
		' The parent must be a company record. SelectCategory offers the level one above
		' Division, which is Company.
		oParent = CType(moParentLocation, Interop.quameTo.CoInf)

		' If the user is editing the current object, and they want to
		' change its name, make sure that the new name is not a duplicate
           If ((menumAction = ActionType.AddItem) OrElse _
             (StrComp(CType(moLocation, Interop.quameTo.DivInf).Name, moProperties1.txtName.Text, CompareMethod.Text) <> 0)) AndAlso DatabaseSupport.ResolveDivInf(moDatabase, moProperties1.txtName.Text, oParent.Co).Div <> 0 Then
               ' Put up a dialog box and stay on the page.
               MsgBox(moLanguage.Text("6580|Name already exists: ") & moProperties1.txtName.Text, MsgBoxStyle.Critical, DialogTitle)
               ' The division lookup is limited to the parent company, so the same division name
               ' may exist under two companies.
               Return False
		End If

		' Get the factor value from the user inter
		Dim lTargetFctr As Double
		If Not Double.TryParse(moProperties1.txtFactor.Text, lTargetFctr) Then
			lTargetFctr = 1 'Set to a value of 1
		End If

		' Save the Division Information
		Dim oDivInf As Interop.quameTo.DivInf
		oDivInf = CType(moLocation, Interop.quameTo.DivInf)
		' The parent key is written before both the add and the edit path, so a category
		' chosen through SelectCategory moves the division under that company when it is
		' saved.
		oDivInf.Co = oParent.Co
		oDivInf.Name = moProperties1.txtName.Text
		oDivInf.Text = moProperties1.txtDescription.Text
		oDivInf.Abbr = moProperties1.txtAbbreviation.Text
		oDivInf.Fctr = lTargetFctr
		If menumAction = ActionType.AddItem Then
			Return oDivInf.Add(moDatabase)
		End If
		' The key flagged WhereEqual selects the row, and only the fields flagged UpdateField
		' are written. A field added to the dialog needs its own flag here or it will not be
		' saved.
		oDivInf.DivFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
		oDivInf.CoFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oDivInf.NameFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oDivInf.TextFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oDivInf.AbbrFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oDivInf.FctrFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		Return oDivInf.Edit(moDatabase)
	End Function

	' Description: This routine shall save the action specified by the user's new
	'	company site entry.
	' Inputs:
	'	menumAction - flag used to determine if this is an ADD or EDIT
	Private Function SaveSite() As Boolean

		' Get the Div Number associated with the Parent Location
		Dim oParent As Interop.quameTo.DivInf
		oParent = CType(moParentLocation, Interop.quameTo.DivInf)

		' If the user is editing the current object, and they want to
		' change its name, make sure that the new name is not a duplicate
           If ((menumAction = ActionType.AddItem) OrElse _
             (StrComp(CType(moLocation, Interop.quameTo.SiteInf).Name, moProperties1.txtName.Text, CompareMethod.Text) <> 0)) AndAlso DatabaseSupport.ResolveSiteInf(moDatabase, moProperties1.txtName.Text, oParent.Div).Site <> 0 Then
               ' Put up a dialog box and stay on the page.
               MsgBox(moLanguage.Text("6580|Name already exists: ") & moProperties1.txtName.Text, MsgBoxStyle.Critical, DialogTitle)
               Return False
		End If

		' Get the factor value from the user inter
		Dim lTargetFctr As Double
		If Not Double.TryParse(moProperties1.txtFactor.Text, lTargetFctr) Then
			lTargetFctr = 1 'Set to a value of 1
		End If

		' Save the Site Information
		Dim oSiteInf As Interop.quameTo.SiteInf
		oSiteInf = CType(moLocation, Interop.quameTo.SiteInf)
		oSiteInf.Div = oParent.Div
		oSiteInf.Name = moProperties1.txtName.Text
		oSiteInf.Text = moProperties1.txtDescription.Text
		oSiteInf.Abbr = moProperties1.txtAbbreviation.Text
		oSiteInf.Fctr = lTargetFctr
		If menumAction = ActionType.AddItem Then
			Return oSiteInf.Add(moDatabase)
		End If
		' As for divisions, the parent Div is rewritten on edit, so picking another category
		' moves the site.
		oSiteInf.SiteFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
		oSiteInf.DivFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oSiteInf.NameFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oSiteInf.TextFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oSiteInf.AbbrFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oSiteInf.FctrFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		Return oSiteInf.Edit(moDatabase)
	End Function

	' Description: This routine shall save the action specified by the user's new
	'	company department entry.
	' Inputs:
	'	menumAction - flag used to determine if this is an ADD or EDIT
	Private Function SaveDepartment() As Boolean

		' Get the Site Number associated with the Parent Location
		Dim oParent As Interop.quameTo.SiteInf
		oParent = CType(moParentLocation, Interop.quameTo.SiteInf)

		' If the user is editing the current object, and they want to
		' change its name, make sure that the new name is not a duplicate
           If ((menumAction = ActionType.AddItem) OrElse _
             (StrComp(CType(moLocation, Interop.quameTo.DeptInf).Name, moProperties1.txtName.Text, CompareMethod.Text) <> 0)) AndAlso DatabaseSupport.ResolveDeptInf(moDatabase, moProperties1.txtName.Text, oParent.Site).Dept <> 0 Then
               ' Put up a dialog box and stay on the page.
               MsgBox(moLanguage.Text("6580|Name already exists: ") & moProperties1.txtName.Text, MsgBoxStyle.Critical, DialogTitle)
               Return False
		End If

		' Get the factor value from the user inter
		Dim lTargetFctr As Double
		If Not Double.TryParse(moProperties1.txtFactor.Text, lTargetFctr) Then
			lTargetFctr = 1 'Set to a value of 1
		End If

		' Save the Department Information
		Dim oDeptInf As Interop.quameTo.DeptInf
		oDeptInf = CType(moLocation, Interop.quameTo.DeptInf)
           oDeptInf.Site = oParent.Site
		oDeptInf.Name = moProperties1.txtName.Text
		oDeptInf.Text = moProperties1.txtDescription.Text
		oDeptInf.Abbr = moProperties1.txtAbbreviation.Text
		oDeptInf.Fctr = lTargetFctr
		If menumAction = ActionType.AddItem Then
			Return oDeptInf.Add(moDatabase)
		End If
		' As for divisions, the parent Site is rewritten on edit, so picking another category
		' moves the department.
		oDeptInf.DeptFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
		oDeptInf.SiteFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oDeptInf.NameFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oDeptInf.TextFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oDeptInf.AbbrFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oDeptInf.FctrFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		Return oDeptInf.Edit(moDatabase)
	End Function

	' Description: This routine shall save the action specified by the user's new
	'	company area entry.
	' Inputs:
	'	menumAction - flag used to determine if this is an ADD or EDIT
	Private Function SaveArea() As Boolean

		' Get the Dept Number associated with the Parent Location
		Dim oParent As Interop.quameTo.DeptInf
		oParent = CType(moParentLocation, Interop.quameTo.DeptInf)

		' If the user is editing the current object, and they want to
		' change its name, make sure that the new name is not a duplicate
           If ((menumAction = ActionType.AddItem) OrElse _
             (StrComp(CType(moLocation, Interop.quameTo.AreaInf).Name, moProperties1.txtName.Text, CompareMethod.Text) <> 0)) AndAlso DatabaseSupport.ResolveAreaInf(moDatabase, moProperties1.txtName.Text, oParent.Dept).Area <> 0 Then
               ' Put up a dialog box and stay on the page.
               MsgBox(moLanguage.Text("6580|Name already exists: ") & moProperties1.txtName.Text, MsgBoxStyle.Critical, DialogTitle)
               Return False
		End If

		' Get the factor value from the user inter
		Dim lTargetFctr As Double
		If Not Double.TryParse(moProperties1.txtFactor.text, lTargetFctr) Then
			lTargetFctr = 1 'Set to a value of 1
		End If

		' Save the area Information
		Dim oAreaInf As Interop.quameTo.AreaInf
		oAreaInf = CType(moLocation, Interop.quameTo.AreaInf)
           oAreaInf.Dept = oParent.Dept
		oAreaInf.Name = moProperties1.txtName.Text
		oAreaInf.Text = moProperties1.txtDescription.Text
		oAreaInf.Abbr = moProperties1.txtAbbreviation.Text
		oAreaInf.Fctr = lTargetFctr
		If menumAction = ActionType.AddItem Then
			Return oAreaInf.Add(moDatabase)
		End If
		' As for divisions, the parent Dept is rewritten on edit, so picking another category
		' moves the area.
		oAreaInf.AreaFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
		oAreaInf.DeptFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oAreaInf.NameFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oAreaInf.TextFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oAreaInf.AbbrFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oAreaInf.FctrFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		Return oAreaInf.Edit(moDatabase)
	End Function

	' Description: This routine shall save the action specified by the user's new
	'	company process unit entry.
	' Inputs:
	'	menumAction - flag used to determine if this is an ADD or EDIT
	Private Function SaveProcessUnit() As Boolean

		' Get the Dept Number associated with the Parent Location
		Dim oParent As Interop.quameTo.AreaInf
		oParent = CType(moParentLocation, Interop.quameTo.AreaInf)

		' If the user is editing the current object, and they want to
		' change its name, make sure that the new name is not a duplicate
           If ((menumAction = ActionType.AddItem) OrElse _
             (StrComp(CType(moLocation, Interop.quameTo.PrcsUnt).Name, moProperties1.txtName.Text, CompareMethod.Text) <> 0)) AndAlso DatabaseSupport.ResolvePrcsUnt(moDatabase, moProperties1.txtName.Text, oParent.Area).Prut <> 0 Then
               ' Put up a dialog box and stay on the page.
               MsgBox(moLanguage.Text("6580|Name already exists: ") & moProperties1.txtName.Text, MsgBoxStyle.Critical, DialogTitle)
               Return False
		End If

		' Get the factor value from the user inter
		Dim lTargetFctr As Double
		If Not Double.TryParse(moProperties1.txtFactor.Text, lTargetFctr) Then
			lTargetFctr = 1 'Set to a value of 1
		End If

		' Save the process unit Information
		Dim oPrcsUnt As Interop.quameTo.PrcsUnt
		oPrcsUnt = CType(moLocation, Interop.quameTo.PrcsUnt)
           oPrcsUnt.Area = oParent.Area
		oPrcsUnt.Name = moProperties1.txtName.Text
		oPrcsUnt.Text = moProperties1.txtDescription.Text
		oPrcsUnt.Abbr = moProperties1.txtAbbreviation.Text
		oPrcsUnt.Fctr = lTargetFctr
		If menumAction = ActionType.AddItem Then
			Return oPrcsUnt.Add(moDatabase)
		End If
		' As for divisions, the parent Area is rewritten on edit, so picking another category
		' moves the process unit.
		oPrcsUnt.PrutFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
		oPrcsUnt.AreaFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oPrcsUnt.NameFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oPrcsUnt.TextFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oPrcsUnt.AbbrFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		oPrcsUnt.FctrFlag = Interop.quameTo.SQLFlagConstants.UpdateField
		Return oPrcsUnt.Edit(moDatabase)
	End Function

#End Region

#Region "Child dlgLocationSelect Dialog"

	Public Sub SelectCategory() Implements dlgProperties1_Callback.SelectCategory
		' A separate instance runs the pick so that this one keeps its own Location, action
		' and parent while the child dialog is open. Assigning Location clones the parent, so
		' a cancelled pick leaves moParentLocation unchanged. The setter throws if the parent
		' is Nothing or not one of the six table types.
		Dim oLocationDialog As LocationDialog
		oLocationDialog = New LocationDialog(moDatabase, moLanguage)

		' Automatically set the Location Dialog to "Category" on the Parent Location
		oLocationDialog.Location = moParentLocation

		' The parent level is found by subtracting one from the enum, so Site (2) gives Div
		' (1). This only works while LocationTypes runs from Co to Prut in hierarchy order.
		' dlgProperties1 is the only caller, and it is only shown for Div and lower levels, so
		' the result never falls below Co.
		If oLocationDialog.SelectCategory(moProperties1, LocationType - 1) Then
			moParentLocation = oLocationDialog.Location
			RefreshLocation()
		End If
	End Sub

#End Region

	Private Sub RefreshLocation()
		' Shows the parent location's text, with the caret placed after the last character.
		moProperties1.txtCategory.Text = DatabaseSupport.ResolveLocationText(moDatabase, moParentLocation)
		moProperties1.txtCategory.SelectionStart = moProperties1.txtCategory.Text.Length
	End Sub

	Private Enum ActionType
		''' <summary>
		''' AddItem is 0, so it is the value menumAction holds before any Add* or Edit* call.
		''' </summary>
		AddItem
		EditItem
	End Enum

End Class
