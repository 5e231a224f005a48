' Runs the add, edit and select workflows for job group records by opening either a properties
' dialog or a list-selection dialog, and serves as the callback object that both dialogs call back
' into. AddItem and EditItem prepare the current record and a title, and ShowPropertiesDialog
' fills the text boxes. The properties dialog then calls Save to check and write the record.
' SelectItem fills its list through the Refresh callback from a name-ordered query kept in
' moJobGrpList, and ItemSelectionChanged copies the selected rows into moJobGrp, which can then
' hold several records.
Imports BelviMex.Interop
Imports BelviMex.ProFicient.PF4Dialogs.PF4DialogExceptions

Public Class JobGroupDialog

  Implements dlgProperties0_Callback
  Implements dlgListSelect0_Callback

  '=========================================================================
  '
  ' VARIABLES
  '
  '=========================================================================


  Private moDatabase As quameTo.Database
  ''' <summary>
  ''' Current record set, which after a multi-select can hold several records; IsSelected walks it,
  ''' so its cursor position is not stable.
  ''' </summary>
  Private moJobGrp As quameTo.JobGrp
  ''' <summary>
  ''' Cached result of the last Refresh; GoToListItem moves its cursor so AddRec can copy the
  ''' matched row.
  ''' </summary>
  Private moJobGrpList As quameTo.JobGrp
  Private WithEvents moSelectionDialog As dlgListSelect0
  Private WithEvents moPropertiesDialog As dlgProperties0
  Public DialogTitle As String
  Private moLanguage As Globalization.Language

  Public AllowMultiSelect As Boolean = False

  '=========================================================================
  '
  ' NEW METHODS
  '
  '=========================================================================


  Public Sub New(ByVal Database As Object, ByVal Language As globalization.Language)

    moDatabase = DatabaseSupport.ResolveDatabase(Database)
    moLanguage = Language
    If moLanguage Is Nothing Then
      moLanguage = New BelviMex.Globalization.Language(True)
    End If

  End Sub


  '=========================================================================
  '
  ' PROPERTIES
  '
  '=========================================================================


  Public Property JobGrp()
    Get

      ' Created on first read with Fctr 1, so a fresh record starts with the same factor that Save
      ' falls back to.
      If moJobGrp Is Nothing Then
        moJobGrp = New quameTo.JobGrp()
        moJobGrp.Fctr = 1
      End If

      Return moJobGrp
    End Get

    Set(ByVal value)
      ' Stores what CloneTableObject returns for the value, not the passed object itself.
      moJobGrp = DatabaseSupport.CloneTableObject(value)
    End Set
  End Property


  '=========================================================================
  '
  ' METHODS
  '
  '=========================================================================


  Public Function AddItem(ByVal Form As System.Windows.Forms.Form) As Boolean

    'Add group to database

    CType(JobGrp, quameTo.JobGrp).Jbgp = 0
    ' Only filled when empty, and the field persists, so a later call on the same instance reuses
    ' this title.
    If DialogTitle = "" Then DialogTitle = moLanguage.Text("89|Job Group: ") & moLanguage.Text("391|Add")

    Return ShowPropertiesDialog(Form)

  End Function


  Public Function EditItem(ByVal Form As System.Windows.Forms.Form, ByVal Jbgp As Integer) As Boolean

    'Edit group

    If Not Jbgp = 0 Then JobGrp = DatabaseSupport.ResolveJobGrp(moDatabase, Jbgp)
    ' Jbgp 0 marks an unsaved record; passing 0 keeps whatever JobGrp already holds, which throws
    ' if that is still the default new record.
    If CType(JobGrp, quameTo.JobGrp).Jbgp = 0 Then Throw New PF4DialogExceptions.InvalidItemException()

    If DialogTitle = "" Then DialogTitle = moLanguage.Text("89|Job Group: ") & moLanguage.Text("339|Edit") & " (" & CType(JobGrp, quameTo.JobGrp).Name & ")"

    Return ShowPropertiesDialog(Form)

  End Function


  Public Function SelectItem(ByVal Form As System.Windows.Forms.Form, ByVal Jbgp As Integer) As Boolean

    ' Preselects the given id before showing the list.
    moJobGrp = DatabaseSupport.ResolveJobGrp(moDatabase, Jbgp)

    Return SelectItem(Form)

  End Function


  Public Function SelectItem(ByVal Form As System.Windows.Forms.Form) As Boolean

    '** Show the selection dialog
    moSelectionDialog = New dlgListSelect0(Me, moLanguage)
    If DialogTitle = "" Then DialogTitle = moLanguage.Text("89|Job Group: ") & moLanguage.Text("2450|Select")
    moSelectionDialog.Text = DialogTitle
    ' Uses the Jbgp at the current cursor of moJobGrp, which is the first record after a resolve.
    moSelectionDialog.SelectedID = CType(JobGrp, quameTo.JobGrp).Jbgp
    moSelectionDialog.lvwList.MultiSelect = AllowMultiSelect
    moSelectionDialog.ShowDialog()

    '** If Return value is OK, Then keep the selected job groups
    If moSelectionDialog.DialogResult = Windows.Forms.DialogResult.OK Then
      Dim new_JobGrp As quameTo.JobGrp = New quameTo.JobGrp()
      For Each Item As System.Windows.Forms.ListViewItem In moSelectionDialog.lvwList.Items
        ' Each selected row's Tag is read as an id and re-resolved from the database, so selecting
        ' three rows appends three records to new_JobGrp.
        If Item.Selected Then new_JobGrp.AddRec(DatabaseSupport.ResolveJobGrp(moDatabase, CInt(Item.Tag)))
      Next

      ' Goes through the property setter, so the stored set is the cloned result.
      JobGrp = new_JobGrp
      moSelectionDialog.Dispose()
      Return True
    End If

    moSelectionDialog.Dispose()
    Return False

  End Function


  Private Function ShowPropertiesDialog(ByVal Form As System.Windows.Forms.Form) As Boolean

    '** Add or Edit JobGroup Properties

    moPropertiesDialog = New dlgProperties0(Me, moLanguage)
    moPropertiesDialog.Text = DialogTitle

    With CType(JobGrp, quameTo.JobGrp)
      moPropertiesDialog.txtName.Text = .Name
      moPropertiesDialog.txtDescription.Text = .Text
      moPropertiesDialog.txtAbbreviation.Text = .Abbr
      moPropertiesDialog.txtFactor.Text = .Fctr
    End With

    Try
      ' Save runs through the callback while ShowDialog is open; Finally disposes the dialog even
      ' if showing it throws.
      Return (moPropertiesDialog.ShowDialog(Form) = Windows.Forms.DialogResult.OK)
    Finally
      moPropertiesDialog.Dispose()
    End Try

  End Function


  Private Function NameAlreadyExists(ByVal Name As String) As Boolean

    Dim tmpJobGrp As quameTo.JobGrp = New quameTo.JobGrp()

    With tmpJobGrp
      .Name = Name
      .NameFlag = quameTo.SQLFlagConstants.WhereEqual
      If .Find(moDatabase) Then
        ' Titled with moPropertiesDialog.Text, so this only works while the properties dialog
        ' exists, as it does when called from Save.
        MsgBox(moLanguage.Text("6580|Name already exists: ") & Name, MsgBoxStyle.Critical, moPropertiesDialog.Text)
        Return True
      End If
    End With

    Return False

  End Function

  Friend Function Save() As Boolean Implements dlgProperties0_Callback.Save

    ' Get the Factor value 
    Dim f As Double
    ' Unparsable input such as "abc" becomes 1, while "2.5" gives 2.5 under a culture that uses a
    ' dot as its decimal separator.
    If Not Double.TryParse(moPropertiesDialog.txtFactor.Text, f) Then f = 1

    ' Built as a new record so the original in moJobGrp stays available for the change comparison
    ' below.
    Dim SaveJobGrp As quameTo.JobGrp = New quameTo.JobGrp()
    With SaveJobGrp
      .AddRec(moJobGrp)
      .Name = moPropertiesDialog.txtName.Text
      .Text = moPropertiesDialog.txtDescription.Text
      .Abbr = moPropertiesDialog.txtAbbreviation.Text
      .Fctr = f
    End With
    With SaveJobGrp
      ' Zero id means insert: the duplicate-name check runs first.
      If .Jbgp = 0 Then
        If NameAlreadyExists(.Name) Then Return False
        If Not .Add(moDatabase) Then Return False
        JobGrp = SaveJobGrp
      Else
        ' When nothing changed, the method reports success without writing.
        If SaveJobGrp.Name = moJobGrp.Name AndAlso SaveJobGrp.Text = moJobGrp.Text AndAlso SaveJobGrp.Abbr = moJobGrp.Abbr AndAlso SaveJobGrp.Fctr = moJobGrp.Fctr Then
          Return True
        End If

        ' Case-insensitive, so renaming only the letter case skips the duplicate lookup.
        If String.Compare(.Name, moJobGrp.Name, True) <> 0 AndAlso NameAlreadyExists(.Name) Then Return False
        ' Marks the id as the equality condition that Edit uses to target the row.
        .JbgpFlag = quameTo.SQLFlagConstants.WhereEqual
        If Not .Edit(moDatabase) Then Return False
        JobGrp = SaveJobGrp
      End If
    End With

    Return True

  End Function

  Friend Sub Add(ByVal SelectedID As Integer) Implements dlgListSelect0_Callback.Add

    ' A separate instance, owned by the selection dialog, handles the nested add.
    Dim oJobGroup As JobGroupDialog = New JobGroupDialog(moDatabase, moLanguage)
    If oJobGroup.AddItem(moSelectionDialog) Then
      ' Replaces the current selection with the new record, so the refresh marks it selected
      ' through IsSelected.
      moJobGrp.Clear()
      moJobGrp.AddRec(oJobGroup.JobGrp)
      moSelectionDialog.mnuRefresh.PerformClick()
    End If

  End Sub

  Friend Sub Edit(ByVal ID As Integer) Implements dlgListSelect0_Callback.Edit

    Dim oJobGroup As JobGroupDialog = New JobGroupDialog(moDatabase, moLanguage)
    If oJobGroup.EditItem(moSelectionDialog, ID) Then
      moSelectionDialog.mnuRefresh.PerformClick()
    End If

  End Sub

  Friend Sub Refresh() Implements dlgListSelect0_Callback.Refresh

    moJobGrpList = New quameTo.JobGrp()
    moJobGrpList.Buffer = 10000
    moJobGrpList.NameFlag = quameTo.SQLFlagConstants.OrderByAscending
    If moJobGrpList.Find(moDatabase) Then
      Do
        ' Do-Loop While relies on Find having positioned on the first row; each row's selected
        ' flag comes from IsSelected.
        moSelectionDialog.AddListItem(moJobGrpList.Jbgp, moJobGrpList.Name, moJobGrpList.Text, moJobGrpList.Abbr, IsSelected(moJobGrpList.Jbgp))
      Loop While moJobGrpList.NextRec()
    End If

  End Sub

  ''' <summary>
  ''' Linear scan over moJobGrp for each list row, so Refresh costs rows times selections.
  ''' </summary>
  Private Function IsSelected(ByVal ID As Integer) As Boolean

    With moJobGrp
      If .FirstRec Then
        Do
          If .Jbgp = ID Then Return True
        Loop While .NextRec()
      End If
    End With

    Return False

  End Function

  Public Sub ItemSelectionChanged() Implements dlgListSelect0_Callback.ItemSelectionChanged

    ' Rebuilds the selection from the cached list rather than the database; ids missing from
    ' moJobGrpList are silently dropped.
    With moJobGrp
      .Clear()
      For Each Item As System.Windows.Forms.ListViewItem In moSelectionDialog.lvwList.Items
        If Item.Selected Then
          If GoToListItem(CInt(Item.Tag)) Then
            .AddRec(moJobGrpList)
          End If
        End If
      Next
    End With

  End Sub

  ''' <summary>
  ''' On a match the cursor is left on that row; on a miss it stays on the last row and the caller
  ''' must not copy it.
  ''' </summary>
  Private Function GoToListItem(ByVal ID As Integer) As Boolean

    With moJobGrpList
      If .FirstRec Then
        Do
          If ID = .Jbgp Then Return True
        Loop While .NextRec()
      End If
    End With

    Return False

  End Function

End Class
