
''' <summary>
''' Drives the lot add, edit and select workflows by building a properties dialog (dlgProperties2)
''' or a list dialog (dlgListSelect1) and serving as the callback object for both, so the dialogs
''' call back into Save, Refresh, Add, Edit, the filter methods and the group/location pickers while
''' shown. AddItem and EditItem load the lot into PartLot and then call ShowPropertiesDialog, which
''' loads moPartDat and moSiteInf; Save later reads those two fields. SelectItem creates
''' moSelectionDialog before showing it, and every list callback uses that field. Refresh fills
''' moPartLotList, which ItemSelectionChanged then searches to rebuild moPartLot, the lot set that
''' IsSelected and the PartLot property expose.
''' </summary>
Public Class LotDialog
      Implements PF4Dialogs.dlgListSelect1_Callback, PF4Dialogs.dlgProperties2_Callback

#Region " Private fields "

      ''' <summary>
      ''' Current list filter. The filter callbacks change it, and Refresh and SetFilterText read
      ''' it; when LockGroup is set it is forced to FilterByGroup.
      ''' </summary>
      Private menumFilter As FilterType = FilterType.FilterNone
      ''' <summary>
      ''' Holds a company, division or site ID, depending on menumFilter.
      ''' </summary>
      Private mintFilterID As Integer
      Private moSelectionDialog As dlgListSelect1
      Private moPropertiesDialog As dlgProperties2
      Private moDatabase As BelviMex.Interop.quameTo.Database
      Private moPartLot As BelviMex.Interop.quameTo.PartLot
      ''' <summary>
      ''' Lots loaded by the most recent Refresh; GoToListItem moves its cursor so
      ''' ItemSelectionChanged can copy the current record.
      ''' </summary>
      Private moPartLotList As BelviMex.Interop.quameTo.PartLot
      ''' <summary>
      ''' Group used by the group filter and written into Part by Save; SelectGroup replaces it.
      ''' </summary>
      Private moPartDat As New BelviMex.Interop.quameTo.PartDat
      ''' <summary>
      ''' Site that Save writes into the lot; ShowPropertiesDialog and SelectCategory set it.
      ''' </summary>
      Private moSiteInf As New BelviMex.Interop.quameTo.SiteInf
      Private mintGroupID As Integer = 0

#End Region


	''' <summary>
	''' Dialog title text
	''' </summary>
	Public DialogTitle As String

	Private moLanguage As BelviMex.Globalization.Language

	''' <summary>
	''' Copied to the list view's MultiSelect just before the selection dialog opens.
	''' </summary>
	Public AllowMultiSelect As Boolean = False

      ''' <summary>
      ''' When set, the group button is disabled and the list is always restricted to the group in
      ''' moPartDat.
      ''' </summary>
      Public LockGroup As Boolean = False

      ''' <summary>
      ''' Refresh keeps only lots whose computed status matches this value; All skips the status
      ''' test and sets no details text.
      ''' </summary>
      Public ShowLotTypes As LotStatusTypes = LotStatusTypes.ReleasedForTesting
      Public Enum LotStatusTypes
          ReleasedForTesting
          ClosedForTesting
          ReleasedComponent
          ClosedComponent
          Closed
          All
      End Enum

	''' <summary>
	''' A Nothing language is replaced with a default Language instance.
	''' </summary>
	Public Sub New(ByVal Database As Object, ByVal Language As BelviMex.Globalization.Language)
		moDatabase = DatabaseSupport.ResolveDatabase(Database)
		moLanguage = Language

		If moLanguage Is Nothing Then
			moLanguage = New BelviMex.Globalization.Language(True)
		End If
	End Sub

      ''' <summary>
      ''' The getter creates an empty lot with Fctr 1 on first read, so callers never get Nothing.
      ''' The setter stores whatever DatabaseSupport.CloneTableObject returns for the value.
      ''' </summary>
      Public Property PartLot() As Object
          Get
              If moPartLot Is Nothing Then
                  moPartLot = New BelviMex.Interop.quameTo.PartLot
                  moPartLot.Fctr = 1
              End If
              PartLot = moPartLot
          End Get
          Set(ByVal Value As Object)
              moPartLot = DatabaseSupport.CloneTableObject(Value)
          End Set
      End Property

#Region " Methods for adding, editing, and selecting items "


	''' <summary>
	''' Adds a new lot
	''' </summary>
      Public Function AddItem(ByVal Form As Form) As Boolean
          DatabaseSupport.ResolveDatabase(moDatabase)
          ' Lot 0 is how Save recognises a new record and calls Add instead of Edit. Reading
          ' PartLot here also guarantees moPartLot exists before its Site is read on the next
          ' line.
          CType(PartLot, BelviMex.Interop.quameTo.PartLot).Lot = 0
          moSiteInf = DatabaseSupport.ResolveSiteInf(moDatabase, moPartLot.Site)

          ' A title the caller already set is kept, and a generated title stays in DialogTitle for
          ' later calls on this instance.
          If DialogTitle = "" Then
              DialogTitle = moLanguage.Text("91|Lot: ") & moLanguage.Text("391|Add")
          End If

          AddItem = ShowPropertiesDialog(Form)
      End Function


	''' <summary>
	''' Edits a lot.  If Lot is zero, the lot to edit is taken from this class's PartLot property
	''' </summary>
      Public Function EditItem(ByVal Form As Form, ByVal Lot As Integer) As Boolean
          DatabaseSupport.ResolveDatabase(moDatabase)
          ' A nonzero Integer converts to True, so passing 0 keeps whatever is already in PartLot.
          If Lot Then
              PartLot = DatabaseSupport.ResolvePartLot(moDatabase, Lot)
          End If

		' Editing needs an existing record; with no lot loaded the call fails instead of opening
		' an empty form.
		If CType(PartLot, BelviMex.Interop.quameTo.PartLot).Lot = 0 Then
			Throw New PF4DialogExceptions.InvalidItemException
		End If

		If DialogTitle = "" Then
			DialogTitle = moLanguage.Text("91|Lot: ") & moLanguage.Text("339|Edit") & " (" & CType(PartLot, BelviMex.Interop.quameTo.PartLot).Name & ")"
		End If

		EditItem = ShowPropertiesDialog(Form)
	End Function


	''' <summary>
	''' Selects a lot, populating the PartLot property.
	''' </summary>
      Public Function SelectItem(ByVal Form As Form, ByVal Lot As Integer) As Boolean
          ' The resolved lot becomes moPartLot, so Refresh marks it as selected through
          ' IsSelected.
          moPartLot = DatabaseSupport.ResolvePartLot(moDatabase, Lot)
          SelectItem = SelectItem(Form)
      End Function


      ''' <summary>
      ''' Shows the lot list, then on OK replaces PartLot with the selected lots, each re-read from
      ''' the database.
      ''' </summary>
      Public Function SelectItem(ByVal Form As Form) As Boolean

          moSelectionDialog = New dlgListSelect1(Me, moLanguage)

          Dim objPartLot As BelviMex.Interop.quameTo.PartLot
          Dim item As ListViewItem

          ' The group comes from the current lot and drives the title suffix and the group filter.
          With CType(PartLot, BelviMex.Interop.quameTo.PartLot)
              moPartDat = DatabaseSupport.ResolvePartDat(moDatabase, .Part)
          End With

          If DialogTitle = "" Then
              DialogTitle = moLanguage.Text("91|Lot: ") & moLanguage.Text("2450|Select")
              If LockGroup Then
                  DialogTitle &= " (" & moPartDat.Name & ")"
              End If
          End If

          moSelectionDialog.Text = DialogTitle

          ' Forcing the filter here makes the first SetFilterText show the group, not "<all
          ' items>".
          If LockGroup Then
              menumFilter = FilterType.FilterByGroup
          End If

          Select Case ShowLotTypes
              Case LotStatusTypes.ReleasedForTesting
                  moSelectionDialog.Details = moLanguage.Text("3574|Released for Testing")
              Case LotStatusTypes.ClosedForTesting
                  moSelectionDialog.Details = moLanguage.Text("3575|Closed for Testing")
              Case LotStatusTypes.ReleasedComponent
                  moSelectionDialog.Details = moLanguage.Text("3576|Released for Component Use")
              Case LotStatusTypes.ClosedComponent
                  moSelectionDialog.Details = moLanguage.Text("3577|Closed for Component Use")
              Case LotStatusTypes.Closed
                  moSelectionDialog.Details = moLanguage.Text("3620|Closed")
          End Select

          moSelectionDialog.LockFilterItems(False, LockGroup)
          moSelectionDialog.LockAddEdit()

          moSelectionDialog.lvwList.MultiSelect = AllowMultiSelect

          ' While the modal dialog is open it calls back into this object for refresh, add, edit
          ' and filtering.
          moSelectionDialog.ShowDialog()
          If moSelectionDialog.DialogResult = DialogResult.OK Then
              objPartLot = New BelviMex.Interop.quameTo.PartLot
              ' Each row's Tag is treated as a lot ID. On cancel this rebuild does not run, so
              ' PartLot keeps whatever ItemSelectionChanged last put in it.
              For Each item In moSelectionDialog.lvwList.Items
                  If item.Selected Then
                      objPartLot.AddRec(DatabaseSupport.ResolvePartLot(moDatabase, CInt(item.Tag)))
                  End If
              Next

              PartLot = objPartLot
              SelectItem = True
          Else
              SelectItem = False
          End If
          moSelectionDialog.Dispose()

      End Function

#End Region

#Region " Properties dialog "


	''' <summary>
	''' Displays the properties dialog
	''' </summary>
	Private Function ShowPropertiesDialog(ByVal Form As Form) As Boolean

		' Creates a new dialog on every call and disposes it once it closes.
		moPropertiesDialog = New dlgProperties2(Me, moLanguage)
		moPropertiesDialog.Text = DialogTitle
		moPropertiesDialog.bnGroup.Enabled = Not LockGroup

		With CType(Me.PartLot, BelviMex.Interop.quameTo.PartLot)

			' Loads moPartDat and moSiteInf from the lot being shown, so Save and the
			' group/location pickers start from its current values.
			moPartDat = DatabaseSupport.ResolvePartDat(moDatabase, .Part)
			moPropertiesDialog.txtGroup.Text = moPartDat.Name
			moSiteInf = DatabaseSupport.ResolveSiteInf(moDatabase, .Site)
			moPropertiesDialog.txtLocation.Text = DatabaseSupport.ResolveLocationText(moDatabase, moSiteInf)
			' Places the caret at the end so the tail of a long location path stays visible.
			moPropertiesDialog.txtLocation.SelectionStart = moPropertiesDialog.txtLocation.Text.Length
			moPropertiesDialog.txtName.Text = .Name
			moPropertiesDialog.txtDescription.Text = .Text
			moPropertiesDialog.txtAbbreviation.Text = .Abbr
			moPropertiesDialog.txtFactor.Text = .Fctr

		End With

		' Save runs through the callback while the dialog is open; this result only says whether
		' the user closed it with OK.
		ShowPropertiesDialog = (moPropertiesDialog.ShowDialog(Form) = DialogResult.OK)
		moPropertiesDialog.Dispose()
	End Function


	''' <summary>
	''' Indicates whether a name already exists
	''' </summary>
	Private Function NameAlreadyExists(ByVal Name As String) As Boolean
		' Searches for an exact Name match. On a hit it shows the error itself, so callers only
		' need to return False.
		Dim objPartLot As New BelviMex.Interop.quameTo.PartLot

		objPartLot.Name = Name
		objPartLot.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual

		If objPartLot.Find(moDatabase) Then
			Call MsgBox(moLanguage.Text("6580|Name already exists: ") & Name, MsgBoxStyle.Critical, DialogTitle)
			Return True
		End If

		Return False
	End Function


	''' <summary>
	''' Called to save a lot.   If adding, pass in a New object.  If editing, pass in the lot in the PartLot property.
	''' </summary>
	Friend Function Save()

		' Text that does not parse as a number becomes 1. For example, "abc" gives 1 and "2.5"
		' gives 2.5; parsing uses the current culture.
		Dim sngFctr As Double
			If Not (Double.TryParse(moPropertiesDialog.txtFactor.Text, sngFctr)) Then
				sngFctr = 1
			End If

			' Changes go into a copy so that moPartLot keeps the original values, which the edit
			' path compares against, until the database call succeeds.
			Dim objPartLot As New BelviMex.Interop.quameTo.PartLot

			'Copy the contents of the property lot into an internal lot
			objPartLot.AddRec(moPartLot)

			'Set the lot properties
			objPartLot.Part = moPartDat.Part
			objPartLot.Site = moSiteInf.Site
			objPartLot.Name = moPropertiesDialog.txtName.Text
			objPartLot.Text = moPropertiesDialog.txtDescription.Text
			objPartLot.Abbr = moPropertiesDialog.txtAbbreviation.Text
			objPartLot.Fctr = sngFctr

			' A new record gets Rtest set to the current UTC time, which TestLotStatus reads as
			' released for testing when no higher-ranked date applies.
			If objPartLot.Lot = 0 Then
				objPartLot.Rtest = Now.ToUniversalTime
			' OrElse stops Add from being attempted when the name is already taken.
			If NameAlreadyExists(objPartLot.Name) OrElse Not objPartLot.Add(moDatabase) Then
				Return False
			End If
			Me.PartLot = objPartLot
		Else
			' When the name is unchanged, every branch ends in an edit without a duplicate-name
			' check.
			If objPartLot.Name = moPartLot.Name Then
				If objPartLot.Text <> moPartLot.Text Then GoTo Save
				If objPartLot.Abbr <> moPartLot.Abbr Then GoTo Save
				If objPartLot.Fctr = moPartLot.Fctr Then GoTo EditRecord
			End If
Save:
               ' The check runs only when the new name differs ignoring case. Renaming "Lot A" to
               ' "lot a" skips it; renaming "Lot A" to "Lot B" runs it.
               If String.Compare(objPartLot.Name, moPartLot.Name, True) <> 0 AndAlso NameAlreadyExists(objPartLot.Name) Then
                   Return False
               End If
EditRecord:
               ' The record to update is matched on its Lot ID.
               objPartLot.LotFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
               If objPartLot.Edit(moDatabase) Then
                   Me.PartLot = objPartLot
               Else
                   Return False
               End If
           End If

		Return True
	End Function

	''' <summary>
	''' The dialog receives Save's Boolean boxed as Object.
	''' </summary>
	Private Function dlgProperties2_Callback_Save() As Object Implements dlgProperties2_Callback.Save
		Return Save()
	End Function

#End Region

#Region "dlgListSelect1_Callback"

	''' <summary>
	''' Called from the list callback dialog to add a lot
	''' </summary>
	Friend Sub Add(ByVal SelectedID As Integer)
          ' A separate instance handles the add, so its own properties dialog and fields leave
          ' this list's filter and selection alone.
          Dim dlg As New LotDialog(moDatabase, moLanguage)
          Dim objPartLot As New BelviMex.Interop.quameTo.PartLot
          Dim objOrgPartLot As Interop.quameTo.PartLot

          ' With a selected row, the new lot inherits that lot's part, site and factor; for
          ' example, a selected lot with Fctr 2.5 starts the new one at 2.5. With no selection,
          ' only the filtered group is applied.
          objPartLot.Fctr = 1 'Show a default for the factor field when adding

          If SelectedID > 0 Then
              objOrgPartLot = DatabaseSupport.ResolvePartLot(moDatabase, SelectedID)
              objPartLot.Part = objOrgPartLot.Part
              objPartLot.Site = objOrgPartLot.Site
              objPartLot.Fctr = objOrgPartLot.Fctr
          Else
              If (menumFilter = FilterType.FilterByGroup) Or LockGroup Then objPartLot.Part = moPartDat.Part
          End If

          dlg.PartLot = objPartLot
          dlg.LockGroup = LockGroup
          ' The list dialog owns the child dialog, and a successful add triggers a refresh so the
          ' new lot appears.
          If dlg.AddItem(moSelectionDialog) Then
              moSelectionDialog.mnuRefresh.PerformClick()
          End If
      End Sub

      Private Sub Add1(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.Add
          Add(SelectedID)
      End Sub

	''' <summary>
	''' Called from the list callback dialog to edit a lot
	''' </summary>
	Friend Sub Edit(ByVal SelectedID As Integer)

		' The child instance loads the lot by ID inside EditItem; a successful save refreshes the
		' list.
		Dim dlg As New LotDialog(moDatabase, moLanguage)
		dlg.LockGroup = LockGroup

		If dlg.EditItem(moSelectionDialog, SelectedID) Then
			moSelectionDialog.mnuRefresh.PerformClick()
		End If
	End Sub

	Private Sub Edit1(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.Edit
		Edit(SelectedID)
	End Sub

	''' <summary>
	''' Called from the list callback dialog to refresh the listbox
	''' </summary>
	Friend Sub Refresh()

		Dim objSiteInf As BelviMex.Interop.quameTo.SiteInf
		Dim bolInArea As Boolean

		' Each refresh starts a new result set sorted by name.
		moPartLotList = New BelviMex.Interop.quameTo.PartLot
		moPartLotList.Buffer = 10000
		moPartLotList.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.OrderByAscending

		SetFilterText()

		objSiteInf = Nothing

		' The group filter is applied in the query. Company and division filters load a site set
		' instead, which the loop below checks record by record.
		If (menumFilter = FilterType.FilterByGroup) Or LockGroup Then
			moPartLotList.Part = moPartDat.Part
			moPartLotList.PartFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
		End If

		Select Case menumFilter
			Case FilterType.FilterByCompany
				Dim objDivInf As BelviMex.Interop.quameTo.DivInf

				objDivInf = DatabaseSupport.ResolveDivInfByCo(moDatabase, mintFilterID)
				objSiteInf = DatabaseSupport.ResolveSiteInfByDiv(moDatabase, objDivInf)
			Case FilterType.FilterByDivision
				objSiteInf = DatabaseSupport.ResolveSiteInfByDiv(moDatabase, mintFilterID)
			Case FilterType.FilterBySite
				moPartLotList.Site = mintFilterID
				moPartLotList.SiteFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
		End Select

		' In a Do...Loop While, Continue Do jumps to the loop condition, so NextRec still advances
		' after a record is skipped.
		If moPartLotList.Find(moDatabase) Then
			Do
				Select Case ShowLotTypes
					Case LotStatusTypes.ReleasedForTesting
						If TestLotStatus(moPartLotList) <> InternalLotStatus.ReleasedTesting Then Continue Do
					Case LotStatusTypes.ClosedForTesting
						If TestLotStatus(moPartLotList) <> InternalLotStatus.ClosedTesting Then Continue Do
					Case LotStatusTypes.ReleasedComponent
						If ComponentLotStatus(moPartLotList) <> InternalLotStatus.ReleasedComponent Then Continue Do
					Case LotStatusTypes.ClosedComponent
						If ComponentLotStatus(moPartLotList) <> InternalLotStatus.ClosedComponent Then Continue Do
					Case LotStatusTypes.Closed
						If ComponentLotStatus(moPartLotList) <> InternalLotStatus.Closed Then Continue Do
				End Select

				' A linear scan of the site set; a lot whose site is not in it is left out.
				If Not objSiteInf Is Nothing Then
					bolInArea = False
					objSiteInf.FirstRec()
					Do
						If moPartLotList.Site = objSiteInf.Site Then
							bolInArea = True
							Exit Do
						End If
					Loop While (objSiteInf.NextRec())

					If bolInArea = False Then Continue Do
				End If

				' Rows whose lot is in moPartLot are shown as already selected.
				moSelectionDialog.AddListItem(moPartLotList.Lot, moPartLotList.Name, moPartLotList.Text, moPartLotList.Abbr, IsSelected(moPartLotList.Lot))
			Loop While moPartLotList.NextRec()
		End If
	End Sub

	Private Sub Refresh1() Implements dlgListSelect1_Callback.Refresh
		Refresh()
	End Sub


	''' <summary>
	''' Sets the filter text to reflect the currently set filter
	''' </summary>
	Private Sub SetFilterText()
		Dim objTemp As BelviMex.Interop.quameTo.CoInf

		' Any failure while resolving the filter's name leaves the filter text empty instead of
		' raising an error.
		Try
			Select Case menumFilter
				Case FilterType.FilterByGroup
					moSelectionDialog.txtFilter.Text = moLanguage.Text("4034|Family: ") & moPartDat.Name
				Case FilterType.FilterByCompany
					objTemp = DatabaseSupport.ResolveCoInf(moDatabase, mintFilterID)
					moSelectionDialog.txtFilter.Text = moLanguage.Text("111|Company: ") & objTemp.Name
				Case FilterType.FilterByDivision
					moSelectionDialog.txtFilter.Text = moLanguage.Text("3971|Division: ") & DatabaseSupport.ResolveLocationText(moDatabase, DatabaseSupport.ResolveDivInf(moDatabase, mintFilterID))
				Case FilterType.FilterBySite
					moSelectionDialog.txtFilter.Text = moLanguage.Text("3972|Site: ") & DatabaseSupport.ResolveLocationText(moDatabase, DatabaseSupport.ResolveSiteInf(moDatabase, mintFilterID))
				Case Else
					moSelectionDialog.txtFilter.Text = moLanguage.Text("2602|<all items>")
			End Select
		Catch ex As Exception
			moSelectionDialog.txtFilter.Text = ""
		End Try

		moSelectionDialog.txtFilter.SelectionStart = moSelectionDialog.txtFilter.Text.Length
	End Sub


	''' <summary>
	''' Called from the callback dialog when user choses to select a different group
	''' </summary>
	Friend Sub FilterByGroup(ByVal SelectedID As Integer)

		' The group picker opens on the part of the selected row's lot. If the user confirms, the
		' group filter is turned on and the list is reloaded.
		Dim dlg As New PartDialog(moDatabase, moLanguage)

		If dlg.SelectItem(moSelectionDialog, DatabaseSupport.ResolvePartLot(moDatabase, SelectedID).Part) Then
			menumFilter = FilterType.FilterByGroup
			moPartDat = dlg.PartDat
			moSelectionDialog.mnuRefresh.PerformClick()
		End If
	End Sub

	Private Sub FilterByGroup1(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.FilterByGroup
		FilterByGroup(SelectedID)
	End Sub


	''' <summary>
	''' Called from the callback dialog when user chooses to filter by location
	''' </summary>
	Friend Sub FilterByLocation(ByVal SelectedID As Integer)

		Dim eType As LocationDialog.LocationTypes
		Dim dlg As New LocationDialog(moDatabase, moLanguage)

		' The picker starts from the current filter level. With no location filter, it starts at
		' the site of the current lot.
		Select Case menumFilter
			Case FilterType.FilterByCompany : eType = LocationDialog.LocationTypes.Co
			Case FilterType.FilterByDivision : eType = LocationDialog.LocationTypes.Div
			Case FilterType.FilterBySite
				eType = LocationDialog.LocationTypes.Site
				If mintFilterID = 0 Then
					mintFilterID = moPartLot.Site
				End If
			Case Else
				eType = LocationDialog.LocationTypes.Site
				mintFilterID = moPartLot.Site
		End Select

		If dlg.SelectAnyLocation(moSelectionDialog, LocationDialog.LocationTypes.Site, eType, mintFilterID) Then
			' The level the user picked (company, division or site) becomes the new filter type
			' and ID.
			Select Case dlg.LocationType
				Case LocationDialog.LocationTypes.Co
					menumFilter = FilterType.FilterByCompany
					mintFilterID = CType(dlg.Location, Interop.quameTo.CoInf).Co
				Case LocationDialog.LocationTypes.Div
					menumFilter = FilterType.FilterByDivision
					mintFilterID = CType(dlg.Location, Interop.quameTo.DivInf).Div
				Case LocationDialog.LocationTypes.Site
					menumFilter = FilterType.FilterBySite
					mintFilterID = CType(dlg.Location, BelviMex.Interop.quameTo.SiteInf).Site
			End Select
			moSelectionDialog.mnuRefresh.PerformClick()
		End If

	End Sub

	Private Sub FilterByLocation1(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.FilterByLocation
		FilterByLocation(SelectedID)
	End Sub


	''' <summary>
	''' Called from the callback dialog when user select no filter
	''' </summary>
	Friend Sub FilterByNone()
		' With LockGroup set, "no filter" still keeps the group restriction.
		menumFilter = IIf(LockGroup, FilterType.FilterByGroup, FilterType.FilterNone)
        moSelectionDialog.mnuRefresh.PerformClick()
	End Sub

	Private Sub FilterByNone1() Implements dlgListSelect1_Callback.FilterByNone
		FilterByNone()
	End Sub

	Friend ReadOnly Property AllowFilterByLocation() As Boolean Implements dlgListSelect1_Callback.AllowFilterByLocation
		Get
			Return True
		End Get
	End Property

#End Region

#Region "dlgProperties2_Callback"


	''' <summary>
	''' Called from the properties dialog when user clicks the Group button
	''' </summary>
	Friend Sub SelectGroup()
		' The picker opens on the current group, and the choice becomes the Part that Save writes.
		Dim dlg As New PartDialog(moDatabase, moLanguage)

		dlg.PartDat = moPartDat

		If dlg.SelectItem(moPropertiesDialog) Then
			moPartDat = dlg.PartDat
			moPropertiesDialog.txtGroup.Text = moPartDat.Name
		End If
	End Sub

     Private Sub SelectGroup1() Implements dlgProperties2_Callback.SelectGroup
         SelectGroup()
     End Sub

	''' <summary>
	''' Called from the properties dialog when user clicks the Location button
	''' </summary>
	Friend Sub SelectCategory()
		Dim dlg As New LocationDialog(moDatabase, moLanguage)

		' The chosen site replaces moSiteInf, which Save writes into the lot's Site.
		If dlg.SelectCategory(moPropertiesDialog, LocationDialog.LocationTypes.Site, moSiteInf.Site) Then
			moSiteInf = CType(dlg.Location, Interop.quameTo.SiteInf)
			moPropertiesDialog.txtLocation.Text = DatabaseSupport.ResolveLocationText(moDatabase, moSiteInf)
			moPropertiesDialog.txtLocation.SelectionStart = moPropertiesDialog.txtLocation.Text.Length
		End If
	End Sub

	Private Sub SelectCategory1() Implements dlgProperties2_Callback.SelectCategory
		SelectCategory()
	End Sub

#End Region

#Region " Selection handling "


	''' <summary>
	''' Indicates whether an ID is present in the PartLot property list
	''' </summary>
	Private Function IsSelected(ByVal ID As Integer) As Boolean
		' Walks moPartLot's records with its cursor; an empty set returns False.
		Dim objPartLot As BelviMex.Interop.quameTo.PartLot

		objPartLot = moPartLot

		If objPartLot.FirstRec Then
			Do
				If objPartLot.Lot = ID Then
					IsSelected = True
					Exit Function
				End If
			Loop While objPartLot.NextRec
		End If

		IsSelected = False

	End Function


	''' <summary>
	''' Notifies this class that the selected items have changed in the list dialog
	''' </summary>
	Public Sub ItemSelectionChanged() Implements dlgListSelect1_Callback.ItemSelectionChanged

		' Rebuilds moPartLot from the checked rows, using records already loaded by Refresh
		' instead of querying the database again.
		Dim objPartLot As BelviMex.Interop.quameTo.PartLot
		Dim item As ListViewItem

		objPartLot = moPartLot

		objPartLot.Clear()

		For Each item In moSelectionDialog.lvwList.Items
			If item.Selected Then
				If GoToListItem(CInt(item.Tag)) Then
					objPartLot.AddRec(moPartLotList)
				End If
			End If
		Next

	End Sub

	''' <summary>
	''' Given an ID, locates that item in the full list and returns True if it is found, False if not.
	''' </summary>
	Private Function GoToListItem(ByVal ID As Integer) As Boolean
        ' Success is reported by leaving moPartLotList's cursor on the matching record, which the
        ' caller then reads.
        If moPartLotList.FirstRec Then
           Do
              If ID = moPartLotList.Lot Then
                 GoToListItem = True
                 Exit Function
              End If
           Loop While moPartLotList.NextRec
        End If
        GoToListItem = False
     End Function

	''' <summary>
	''' Determines the test lot status
	''' </summary>
	Private Function TestLotStatus(ByVal PartLot As BelviMex.Interop.quameTo.PartLot) As InternalLotStatus
		' A date counts only if its year is after 1980 and it is already past in UTC. Dates are
		' checked in priority order Closed, Ctest, Hold, Rtest; for example, a lot released last
		' month and put on hold yesterday returns OnHold and drops out of the released-for-testing
		' list.
		If PartLot.Closed.Year > 1980 And PartLot.Closed < Now.ToUniversalTime Then
			Return InternalLotStatus.Closed
		ElseIf PartLot.Ctest.Year > 1980 And PartLot.Ctest < Now.ToUniversalTime Then
			Return InternalLotStatus.ClosedTesting
		ElseIf PartLot.Hold.Year > 1980 And PartLot.Hold < Now.ToUniversalTime Then
			Return InternalLotStatus.OnHold
		ElseIf PartLot.Rtest.Year > 1980 And PartLot.Rtest < Now.ToUniversalTime Then
			Return InternalLotStatus.ReleasedTesting
		End If
		Return InternalLotStatus.Unknown
	End Function

	''' <summary>
	''' Uses the same rules and order as TestLotStatus, but with the component dates Ccpnt and
	''' Rcpnt.
	''' </summary>
	Private Function ComponentLotStatus(ByVal PartLot As BelviMex.Interop.quameTo.PartLot) As InternalLotStatus
		If PartLot.Closed.Year > 1980 And PartLot.Closed < Now.ToUniversalTime Then
			Return InternalLotStatus.Closed
		ElseIf PartLot.Ccpnt.Year > 1980 And PartLot.Ccpnt < Now.ToUniversalTime Then
			Return InternalLotStatus.ClosedComponent
		ElseIf PartLot.Hold.Year > 1980 And PartLot.Hold < Now.ToUniversalTime Then
			Return InternalLotStatus.OnHold
		ElseIf PartLot.Rcpnt.Year > 1980 And PartLot.Rcpnt < Now.ToUniversalTime Then
			Return InternalLotStatus.ReleasedComponent
		End If
		Return InternalLotStatus.Unknown
	End Function
#End Region

	Private Enum FilterType
		FilterNone
		FilterByGroup
		FilterBySite
		FilterByDivision
		FilterByCompany
	End Enum

	''' <summary>
	''' Unknown and OnHold correspond to no ShowLotTypes value, so such lots appear only when
	''' ShowLotTypes is All.
	''' </summary>
	Private Enum InternalLotStatus
		Unknown
		OnHold
		ReleasedTesting
		ClosedTesting
		ReleasedComponent
		ClosedComponent
		Closed
	End Enum

End Class
