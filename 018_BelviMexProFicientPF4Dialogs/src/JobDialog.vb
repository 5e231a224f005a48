' Shows job selection and job add/edit dialogs, answering their callbacks and storing the results.
' AddItem and EditItem fill a dlgProperties2 and wait for its Save callback to write the record.
' SelectItem opens a dlgListSelect1, which this class fills through Refresh and steers through the
' filter, add and edit callbacks. Each refresh is triggered by clicking its refresh menu item. The
' current record set in moJobDat is shared across these paths. It is the edit source for Save, the
' preselection checked by IsSelected, and the result that ItemSelectionChanged and SelectItem
' rebuild.
Imports BelviMex.Interop.quameTo

Public Class JobDialog
  Implements dlgListSelect1_Callback, dlgProperties2_Callback

  ''' <summary>
  ''' Chooses the in-memory status filter in Refresh. All skips the status check, so every job
  ''' passes, including ones on hold.
  ''' </summary>
  Public Enum JobStatusTypes
    ReleasedOnly
    ClosedOnly
    All
  End Enum
  ''' <summary>
  ''' Result of JobStatus, which is derived from the finish, hold and start timestamps.
  ''' </summary>
  Private Enum InternalJobStatus
    Unknown
    OnHold
    Complete
    Released
  End Enum

  ''' <summary>
  ''' Kind of extra filter applied by Refresh. mintFilterID holds the company, division or site id
  ''' for the location kinds.
  ''' </summary>
  Private Enum FilterType
    FilterNone
    FilterByGroup
    FilterBySite
    FilterByDivision
    FilterByCompany
  End Enum

  Private menumFilter As FilterType = FilterType.FilterNone
  Private mintFilterID As Integer
  Private moSelectionDialog As dlgListSelect1
  Private moPropertiesDialog As dlgProperties2
  Private moDatabase As Database
  Private moJobDat As JobDat
  ''' <summary>
  ''' Full list loaded by the last Refresh. ItemSelectionChanged looks up selected rows in it by job
  ''' id.
  ''' </summary>
  Private moJobDatList As JobDat
  ''' <summary>
  ''' Group used for the group filter and written into the record by Save. The properties dialog and
  ''' SelectGroup can replace it.
  ''' </summary>
  Private moJobGrp As New JobGrp
  ''' <summary>
  ''' Site written into the record by Save. It is set when the properties dialog opens and can be
  ''' changed by SelectCategory.
  ''' </summary>
  Private moSiteInf As New SiteInf
  Private moLanguage As Globalization.Language
  Public DialogTitle As String
  Private mintGroupID As Integer = 0
  Public AllowMultiSelect As Boolean = False
  Public LockGroup As Boolean = False
  Public ShowJobTypes As JobStatusTypes = JobStatusTypes.ReleasedOnly

  Public Sub New(ByVal Database As Object, ByVal Language As Globalization.Language)
    'Align variables with external input
    moDatabase = DatabaseSupport.ResolveDatabase(Database)
    moLanguage = Language
    If (moLanguage Is Nothing) Then
      moLanguage = New Globalization.Language(True)
    End If
  End Sub
  ''' <summary>
  ''' The getter creates an empty record with factor 1 on first use and returns that same object, so
  ''' callers that change it change moJobDat. The setter stores a clone, so later changes to the
  ''' passed object do not reach this dialog.
  ''' </summary>
  Public Property JobDat() As Object
    Get
      If (moJobDat Is Nothing) Then
        moJobDat = New JobDat
        moJobDat.Fctr = 1
      End If
      Return moJobDat
    End Get
    Set(ByVal value As Object)
      moJobDat = DatabaseSupport.CloneTableObject(value)
    End Set
  End Property
  ''' <summary>
  ''' Forces the record id to 0 so that Save takes its add branch. Any group, site or factor already
  ''' put into JobDat carries over as defaults.
  ''' </summary>
  Public Function AddItem(ByVal Form As Form) As Boolean
    Dim oJobDat As JobDat

    'Validate database provided
    DatabaseSupport.ResolveDatabase(moDatabase)

    oJobDat = JobDat
    oJobDat.Job = 0

    'Determine default SiteInf
    moSiteInf = DatabaseSupport.ResolveSiteInf(moDatabase, moJobDat.Site)

    If (DialogTitle = "") Then
      DialogTitle = moLanguage.Text("90|Job: ") & moLanguage.Text("391|Add")
    End If

    Return ShowPropertiesDialog(Form)
  End Function
  ''' <summary>
  ''' A Job of 0 keeps the record already held in JobDat. That record must have a non-zero id, or
  ''' InvalidItemException is thrown before anything is shown.
  ''' </summary>
  Public Function EditItem(ByVal Form As Form, ByVal Job As Integer) As Boolean
    'Validate database provided
    DatabaseSupport.ResolveDatabase(moDatabase)

    If (Job <> 0) Then JobDat = DatabaseSupport.ResolveJobDat(moDatabase, Job)
    Dim oJobDat As JobDat = JobDat
    If oJobDat.Job = 0 Then Throw New PF4DialogExceptions.InvalidItemException()

    If (DialogTitle = "") Then
      DialogTitle = moLanguage.Text("90|Job: ") & moLanguage.Text("339|Edit") & " (" & oJobDat.Name & ")"
    End If

    Return ShowPropertiesDialog(Form)
  End Function
  ''' <summary>
  ''' Loads the given job so its row starts selected through IsSelected, then shows the list.
  ''' </summary>
  Public Function SelectItem(ByVal Form As Form, ByVal Job As Integer) As Boolean
    moJobDat = DatabaseSupport.ResolveJobDat(moDatabase, Job)
    Return SelectItem(Form)
  End Function
  ''' <summary>
  ''' The group of the current JobDat supplies both the locked-group title and the group filter. On
  ''' OK, a new record set is built from every selected row by looking up the job id in its Tag. It
  ''' replaces JobDat, and the method returns True. Cancel returns False and leaves JobDat
  ''' unchanged.
  ''' </summary>
  Public Function SelectItem(ByVal Form As Form) As Boolean
    Dim oJobDat As JobDat
    Dim lviItem As ListViewItem

    moSelectionDialog = New dlgListSelect1(Me, moLanguage)
    With CType(JobDat, JobDat)
      moJobGrp = DatabaseSupport.ResolveJobGrp(moDatabase, .Jbgp)
    End With

    If (DialogTitle = "") Then
      DialogTitle = moLanguage.Text("90|Job: ") & moLanguage.Text("2450|Select")
      If (LockGroup) Then DialogTitle &= " (" & moJobGrp.Name & ")"
    End If
    moSelectionDialog.Text = DialogTitle
    If (LockGroup) Then
      menumFilter = FilterType.FilterByGroup
    End If

    moSelectionDialog.LockFilterItems(False, LockGroup)

    moSelectionDialog.LockAddEdit()
    moSelectionDialog.lvwList.MultiSelect = AllowMultiSelect

    Select Case ShowJobTypes
      Case JobStatusTypes.ClosedOnly : moSelectionDialog.Details = moLanguage.Text("3620|Closed")
      Case JobStatusTypes.ReleasedOnly : moSelectionDialog.Details = moLanguage.Text("3574|Released for Testing")
    End Select

    moSelectionDialog.ShowDialog()

    If (moSelectionDialog.DialogResult = DialogResult.OK) Then
      oJobDat = New JobDat
      For Each lviItem In moSelectionDialog.lvwList.Items
        If (lviItem.Selected) Then
          oJobDat.AddRec(DatabaseSupport.ResolveJobDat(moDatabase, CType(lviItem.Tag, Integer)))
        End If
      Next
      JobDat = oJobDat
      moSelectionDialog.Dispose()
      Return True
    End If

    moSelectionDialog.Dispose()
    Return False
  End Function
  ''' <summary>
  ''' Group and site are resolved into moJobGrp and moSiteInf here, because Save reads those fields
  ''' rather than the text boxes. The Try/Finally disposes the dialog whichever way ShowDialog ends.
  ''' </summary>
  Private Function ShowPropertiesDialog(ByVal Form As Form) As Boolean
    moPropertiesDialog = New dlgProperties2(Me, moLanguage)
    moPropertiesDialog.Text = DialogTitle

    'Display contents
    moPropertiesDialog.bnGroup.Enabled = Not LockGroup
    With CType(JobDat, JobDat)
      moJobGrp = DatabaseSupport.ResolveJobGrp(moDatabase, .Jbgp)
      moPropertiesDialog.txtGroup.Text = moJobGrp.Name

      moSiteInf = DatabaseSupport.ResolveSiteInf(moDatabase, .Site)
      moPropertiesDialog.txtLocation.Text = DatabaseSupport.ResolveLocationText(moDatabase, moSiteInf)
      moPropertiesDialog.txtLocation.SelectionStart = moPropertiesDialog.txtLocation.Text.Length

      moPropertiesDialog.txtName.Text = .Name
      moPropertiesDialog.txtDescription.Text = .Text
      moPropertiesDialog.txtAbbreviation.Text = .Abbr
      moPropertiesDialog.txtFactor.Text = .Fctr
    End With

    Try
      Return moPropertiesDialog.ShowDialog(Form) = DialogResult.OK
    Finally
      moPropertiesDialog.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Looks for any job with exactly this name. When one is found, it tells the user before
  ''' returning True.
  ''' </summary>
  Private Function NameAlreadyExists(ByVal Name As String) As Boolean
    With New JobDat
      .Name = Name
      .NameFlag = SQLFlagConstants.WhereEqual
      If (.Find(moDatabase, 0) = True) Then
        MsgBox(moLanguage.Text("6580|Name already exists: ") & Name, MsgBoxStyle.Critical, Me.DialogTitle)
        Return True
      End If
    End With
    Return False
  End Function

  ''' <summary>
  ''' Builds a copy of the current record with the edited values and adds or edits it, returning
  ''' False when the name check or the database call fails. A factor that does not parse as a Double
  ''' becomes 1, so entering "abc" saves 1.
  ''' </summary>
  Friend Function Save() As Object Implements dlgProperties2_Callback.Save

    Dim dblFactor As Double

    If Not Double.TryParse(moPropertiesDialog.txtFactor.Text, dblFactor) Then
      dblFactor = 1
    End If

    Dim oJobDat As New JobDat
    With oJobDat
      'Setup criteria
      .AddRec(moJobDat)

      'Implement selection (if necessary)
      .Jbgp = moJobGrp.Jbgp
      .Site = moSiteInf.Site

      .Name = moPropertiesDialog.txtName.Text
      .Text = moPropertiesDialog.txtDescription.Text
      .Abbr = moPropertiesDialog.txtAbbreviation.Text
      .Fctr = dblFactor

      'Perform add (if necessary)
      If .Job = 0 Then
        ' A new job gets its start time set to now (UTC), which JobStatus later reports as
        ' Released.
        .Sttm = Now.ToUniversalTime
        If NameAlreadyExists(.Name) OrElse Not .Add(moDatabase) Then Return False
        JobDat = oJobDat
      Else
        ' The duplicate-name check runs only when a field changed and the name differs ignoring
        ' case. Renaming "Pump" to "pump" skips it, since only the casing differs.
        If .Name <> moJobDat.Name OrElse .Text <> moJobDat.Text OrElse .Abbr <> moJobDat.Abbr OrElse .Fctr <> moJobDat.Fctr Then
          If String.Compare(.Name, moJobDat.Name, True) <> 0 AndAlso NameAlreadyExists(.Name) Then
            Return False
          End If
        End If

        'Perform edit
        .JobFlag = SQLFlagConstants.WhereEqual
        If .Edit(moDatabase) Then
          JobDat = oJobDat
        Else
          Return False
        End If
      End If
    End With
    Return True
  End Function
  ''' <summary>
  ''' Opens a nested add dialog seeded from the highlighted job's group, site and factor. With
  ''' nothing highlighted, it uses the filtered or locked group and factor 1. The list is refreshed
  ''' only when the add succeeded.
  ''' </summary>
  Friend Sub Add(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.Add
    Dim oDialog As New JobDialog(moDatabase, moLanguage)
    Dim oJobDat As New JobDat

    oJobDat.Fctr = 1
    If (SelectedID > 0) Then
      With DatabaseSupport.ResolveJobDat(moDatabase, SelectedID)
        oJobDat.Jbgp = .Jbgp
        oJobDat.Site = .Site
        oJobDat.Fctr = .Fctr
      End With
    ElseIf (menumFilter = FilterType.FilterByGroup Or LockGroup) Then
      oJobDat.Jbgp = moJobGrp.Jbgp
    End If
    oDialog.JobDat = oJobDat
    oDialog.LockGroup = LockGroup

    If (oDialog.AddItem(moSelectionDialog)) Then moSelectionDialog.mnuRefresh.PerformClick()
  End Sub

  ''' <summary>
  ''' Opens a nested edit dialog for the highlighted job with the same group lock, and refreshes the
  ''' list on success.
  ''' </summary>
  Friend Sub Edit(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.Edit
    Dim oDialog As New JobDialog(moDatabase, moLanguage)
    oDialog.LockGroup = LockGroup
    If (oDialog.EditItem(moSelectionDialog, SelectedID)) Then moSelectionDialog.mnuRefresh.PerformClick()
  End Sub

  ''' <summary>
  ''' Rebuilds the list rows from a name-ordered query. Group and site filters go into the query.
  ''' Company and division filters become a set of sites checked in memory, and so does the job
  ''' status filter.
  ''' </summary>
  Friend Sub Refresh() Implements dlgListSelect1_Callback.Refresh
    'Display list of jobs in the selection dialog

    'Setup variables for use
    Dim oSiteInf As SiteInf
    Dim oDivInf As DivInf
    Dim blnAdd As Boolean

    'Select DAT files
    moJobDatList = New JobDat
    With moJobDatList
      ' Sets the record buffer size for the query.
      .Buffer = 10000
      .NameFlag = SQLFlagConstants.OrderByAscending

      SetFilterText()

      'Make sure to lock group if required
      oSiteInf = Nothing
      If (menumFilter = FilterType.FilterByGroup Or LockGroup) Then
        .Jbgp = moJobGrp.Jbgp
        .JbgpFlag = SQLFlagConstants.WhereEqual
      End If
      'Filter by additional criteria
      Select Case menumFilter
        Case FilterType.FilterByCompany
          oDivInf = DatabaseSupport.ResolveDivInfByCo(moDatabase, mintFilterID)
          oSiteInf = DatabaseSupport.ResolveSiteInfByDiv(moDatabase, oDivInf)
        Case FilterType.FilterByDivision
          oSiteInf = DatabaseSupport.ResolveSiteInfByDiv(moDatabase, mintFilterID)
        Case FilterType.FilterBySite
          .Site = mintFilterID
          .SiteFlag = SQLFlagConstants.WhereEqual
      End Select

    End With

    With moJobDatList
      If (.Find(moDatabase, 0) = True) Then
        ' Continue Do inside this Do...Loop While jumps to the NextRec test, so skipped jobs still
        ' advance the cursor.
        Do
          Select Case ShowJobTypes
            Case JobStatusTypes.ReleasedOnly : If JobStatus(moJobDatList) <> InternalJobStatus.Released Then Continue Do
            Case JobStatusTypes.ClosedOnly : If JobStatus(moJobDatList) <> InternalJobStatus.Complete Then Continue Do
          End Select
          ' The job is kept only if its site matches one of the sites under the chosen company or
          ' division. For example, a division with sites 3 and 7 keeps a job at site 7 and drops
          ' one at site 9.
          If oSiteInf IsNot Nothing Then
            blnAdd = False
            oSiteInf.FirstRec()
            Do
              If moJobDatList.Site = oSiteInf.Site Then
                blnAdd = True
                Exit Do
              End If
            Loop While oSiteInf.NextRec
            If Not blnAdd Then Continue Do
          End If
          ' The job id is passed as the row identifier that SelectItem and ItemSelectionChanged
          ' later read back from the Tag. The last argument keeps rows selected that are in
          ' moJobDat.
          moSelectionDialog.AddListItem(moJobDatList.Job, moJobDatList.Name, moJobDatList.Text, moJobDatList.Abbr, IsSelected(moJobDatList.Job))
        Loop While .NextRec
      End If
    End With

  End Sub
  ''' <summary>
  ''' Describes the active filter in the filter box. Any failure while resolving names leaves the
  ''' box empty, and the caret is moved to the end of the text.
  ''' </summary>
  Private Sub SetFilterText()
    Try
      Select Case menumFilter
        Case FilterType.FilterByGroup : moSelectionDialog.txtFilter.Text = moLanguage.Text("4034|Family: ") & moJobGrp.Name
        Case FilterType.FilterByCompany : moSelectionDialog.txtFilter.Text = moLanguage.Text("111|Company: ") & DatabaseSupport.ResolveCoInf(moDatabase, mintFilterID).Name
        Case FilterType.FilterByDivision : moSelectionDialog.txtFilter.Text = moLanguage.Text("3971|Division: ") & DatabaseSupport.ResolveLocationText(moDatabase, DatabaseSupport.ResolveDivInf(moDatabase, mintFilterID))
        Case FilterType.FilterBySite : moSelectionDialog.txtFilter.Text = moLanguage.Text("3972|Site: ") & DatabaseSupport.ResolveLocationText(moDatabase, DatabaseSupport.ResolveSiteInf(moDatabase, mintFilterID))
        Case Else : moSelectionDialog.txtFilter.Text = moLanguage.Text("2602|<all items>")
      End Select
    Catch ex As Exception
      moSelectionDialog.txtFilter.Text = ""
    End Try
    moSelectionDialog.txtFilter.SelectionStart = moSelectionDialog.txtFilter.Text.Length

  End Sub

  ''' <summary>
  ''' Opens the group picker on the highlighted job's group. Choosing one switches to the group
  ''' filter and refreshes the list.
  ''' </summary>
  Friend Sub FilterByGroup(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.FilterByGroup
    Dim oDialog As New JobGroupDialog(moDatabase, moLanguage)
    With oDialog
      If (.SelectItem(moSelectionDialog, DatabaseSupport.ResolveJobDat(moDatabase, SelectedID).Jbgp)) Then
        menumFilter = FilterType.FilterByGroup
        moJobGrp = .JobGrp
        moSelectionDialog.mnuRefresh.PerformClick()
      End If
    End With
  End Sub
  ''' <summary>
  ''' Opens the location picker at the level of the current filter. Without a location filter, or
  ''' with a site filter whose id is 0, the picker starts at the current job's site. The picked
  ''' level and id become the new filter.
  ''' </summary>
  Friend Sub FilterByLocation(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.FilterByLocation
    Dim oDialog As New LocationDialog(moDatabase, moLanguage)
    Dim eCurrentType As LocationDialog.LocationTypes

    'Determine levels to show
    Select Case menumFilter
      Case FilterType.FilterByCompany : eCurrentType = LocationDialog.LocationTypes.Co
      Case FilterType.FilterByDivision : eCurrentType = LocationDialog.LocationTypes.Div
      Case FilterType.FilterBySite : eCurrentType = LocationDialog.LocationTypes.Site : If (mintFilterID = 0) Then mintFilterID = moJobDat.Site
      Case Else : eCurrentType = LocationDialog.LocationTypes.Site : mintFilterID = moJobDat.Site
    End Select

    'Show filter
    With oDialog
      If (.SelectAnyLocation(moSelectionDialog, LocationDialog.LocationTypes.Site, eCurrentType, mintFilterID)) Then
        'Save location information
        Select Case .LocationType
          Case LocationDialog.LocationTypes.Co : menumFilter = FilterType.FilterByCompany : mintFilterID = CType(.Location, CoInf).Co
          Case LocationDialog.LocationTypes.Div : menumFilter = FilterType.FilterByDivision : mintFilterID = CType(.Location, DivInf).Div
          Case LocationDialog.LocationTypes.Site : menumFilter = FilterType.FilterBySite : mintFilterID = CType(.Location, SiteInf).Site
        End Select

        moSelectionDialog.mnuRefresh.PerformClick()
      End If
    End With

  End Sub
  ''' <summary>
  ''' With LockGroup, clearing the filters falls back to the group filter, so the locked group
  ''' always stays applied.
  ''' </summary>
  Friend Sub FilterByNone() Implements dlgListSelect1_Callback.FilterByNone
    menumFilter = CType(IIf(LockGroup, FilterType.FilterByGroup, FilterType.FilterNone), FilterType)
    moSelectionDialog.mnuRefresh.PerformClick()
  End Sub

  Friend ReadOnly Property AllowFilterByLocation() As Boolean Implements dlgListSelect1_Callback.AllowFilterByLocation
    Get
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Lets the user pick a group for the job being edited. On OK, moJobGrp changes, and Save then
  ''' writes it.
  ''' </summary>
  Friend Sub SelectGroup() Implements dlgProperties2_Callback.SelectGroup
    Dim oDialog As New JobGroupDialog(moDatabase, moLanguage)
    oDialog.JobGrp = moJobGrp
    If (oDialog.SelectItem(moPropertiesDialog)) Then
      moJobGrp = oDialog.JobGrp
      moPropertiesDialog.txtGroup.Text = moJobGrp.Name
    End If
  End Sub

  ''' <summary>
  ''' Lets the user pick a site. On OK, moSiteInf and the location text are updated for Save.
  ''' </summary>
  Friend Sub SelectCategory() Implements dlgProperties2_Callback.SelectCategory
    Dim oDialog As New LocationDialog(moDatabase, moLanguage)
    With oDialog
      If (.SelectCategory(moPropertiesDialog, LocationDialog.LocationTypes.Site, moSiteInf.Site)) Then
        moSiteInf = .Location
        moPropertiesDialog.txtLocation.Text = DatabaseSupport.ResolveLocationText(moDatabase, moSiteInf)
        moPropertiesDialog.txtLocation.SelectionStart = moPropertiesDialog.txtLocation.Text.Length
      End If
    End With
  End Sub

  ''' <summary>
  ''' Reports whether the given id is in the current JobDat record set, walking it from the first
  ''' record.
  ''' </summary>
  Private Function IsSelected(ByVal ID As Integer) As Boolean
    With moJobDat
      If (.FirstRec()) Then
        Do
          If (.Job = ID) Then Return True
        Loop While (.NextRec())
      End If
    End With
    Return False
  End Function

  ''' <summary>
  ''' Mirrors the list selection into moJobDat. For each selected row, the record is found in
  ''' moJobDatList and added at that cursor position, so a later Refresh keeps those rows selected.
  ''' </summary>
  Public Sub ItemSelectionChanged() Implements dlgListSelect1_Callback.ItemSelectionChanged
    Dim oJobDat As JobDat
    Dim lviItem As ListViewItem
    Dim lngIndex As Integer

    oJobDat = Me.moJobDat
    With oJobDat
      .Clear()
      For Each lviItem In moSelectionDialog.lvwList.Items
        If (lviItem.Selected) Then
          lngIndex = CInt(lviItem.Tag)
          If (GoToListItem(lngIndex)) Then
            .AddRec(moJobDatList)
          End If
        End If
      Next
    End With
  End Sub
  ''' <summary>
  ''' Moves the moJobDatList cursor to the job with this id. It returns False, with the cursor on
  ''' the last record, when the id is absent.
  ''' </summary>
  Private Function GoToListItem(ByVal ID As Integer) As Boolean
    With moJobDatList
      If (.FirstRec) Then
        Do
          If (ID = .Job) Then Return True
        Loop While (.NextRec)
      End If
    End With
    Return False
  End Function

  ''' <summary>
  ''' Finish wins over hold and hold over start. A timestamp counts only if its year is after 1980
  ''' and it lies before the current UTC time. For example, an unset finish, unset hold and past
  ''' start give Released, while a future start gives Unknown.
  ''' </summary>
  Private Function JobStatus(ByVal JobDat As JobDat) As InternalJobStatus
    With JobDat
      If ((.Fntm.Year > 1980) And (.Fntm < Now.ToUniversalTime)) Then
        Return InternalJobStatus.Complete
      ElseIf ((.Hold.Year > 1980) And (.Hold < Now.ToUniversalTime)) Then
        Return InternalJobStatus.OnHold
      ElseIf ((.Sttm.Year > 1980) And (.Sttm < Now.ToUniversalTime)) Then
        Return InternalJobStatus.Released
      Else
        Return InternalJobStatus.Unknown
      End If
    End With
  End Function

End Class
