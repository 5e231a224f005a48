' Wraps the descriptor-group properties dialog and list-selection dialog. AddItem, EditItem and
' SelectItem set a title, seed moDescGrp and show a modal form, and the forms call back through
' the two implemented interfaces. While editing, the properties form calls Save, which copies the
' fields into a new record, adds or edits it in the database, and then replaces moDescGrp. While
' selecting, the list form calls Refresh to load all groups into moDescGrpList, and
' ItemSelectionChanged rebuilds moDescGrp from the selected rows. DialogTitle is only filled in
' while it is empty, so a reused instance keeps its first title.
Option Strict Off
Option Explicit On

Public Class DescriptorGroupDialog
	Implements dlgProperties0_Callback, dlgListSelect0_Callback
	
	Private moDatabase As BelviMex.Interop.quameTo.Database
    Private moDescGrp As BelviMex.Interop.quameTo.DescGrp
    Private moDescGrpList As BelviMex.Interop.quameTo.DescGrp
    Private WithEvents moSelectionDialog As dlgListSelect0
    Private WithEvents moPropertiesDialog As dlgProperties0
    Public DialogTitle As String
    Private moLanguage As BelviMex.Globalization.Language
    Public AllowMultiSelect As Boolean = False
	
	Public Sub New(ByVal Database As Object, ByVal Language As BelviMex.Globalization.Language)
		moDatabase = DatabaseSupport.ResolveDatabase(Database)
		moLanguage = Language
		If moLanguage Is Nothing Then
			moLanguage = New BelviMex.Globalization.Language(True)
		End If
	End Sub
	
    ''' <summary>
    ''' The getter creates an empty record with factor 1 on first use, so callers never get Nothing.
    ''' The setter stores whatever DatabaseSupport.CloneTableObject returns for the value.
    ''' </summary>
    Public Property DescGrp() As Object
        Get
            If (moDescGrp Is Nothing) Then
                moDescGrp = New BelviMex.Interop.quameTo.DescGrp
                moDescGrp.Fctr = 1
            End If
            Return moDescGrp
        End Get
        Set(ByVal Value)
            moDescGrp = DatabaseSupport.CloneTableObject(Value)
        End Set
    End Property
	
	Function AddItem(ByVal Form As System.Windows.Forms.Form) As Boolean
        ' A zero key makes Save take the insert branch rather than the edit branch.
        CType(DescGrp, BelviMex.Interop.quameTo.DescGrp).Dsgp = 0
        If DialogTitle = "" Then
            DialogTitle = moLanguage.Text("94|Descriptor Group: ") & moLanguage.Text("391|Add")
        End If
        Return ShowPropertiesDialog(Form)
    End Function
    Function EditItem(ByVal Form As System.Windows.Forms.Form, ByVal Dsgp As Integer) As Boolean
		' A zero Dsgp keeps the record the property already holds. If that record's key is also 0,
		' the edit is refused with InvalidItemException.
		If Dsgp <> 0 Then
            DescGrp = DatabaseSupport.ResolveDescGrp(moDatabase, Dsgp)
		End If
		If CType(DescGrp, BelviMex.Interop.quameTo.DescGrp).Dsgp = 0 Then
			Throw New PF4DialogExceptions.InvalidItemException
		End If
		If DialogTitle = "" Then
			DialogTitle = moLanguage.Text("94|Descriptor Group: ") & moLanguage.Text("339|Edit") & " (" & CType(DescGrp, BelviMex.Interop.quameTo.DescGrp).Name & ")"
		End If
		Return ShowPropertiesDialog(Form)
	End Function
	
	''' <summary>
	''' Seeds the current record so the list form can preselect it through SelectedID and
	''' IsSelected.
	''' </summary>
	Function SelectItem(ByVal Form As System.Windows.Forms.Form, ByVal Dsgp As Integer) As Boolean
		moDescGrp = DatabaseSupport.ResolveDescGrp(moDatabase, Dsgp)
		Return SelectItem(Form)
	End Function
	
	Function SelectItem(ByVal Form As System.Windows.Forms.Form) As Boolean
        Dim DescriptorGroup As BelviMex.Interop.quameTo.DescGrp
        Dim Item As System.Windows.Forms.ListViewItem

		moSelectionDialog = New dlgListSelect0(Me, moLanguage)
		If DialogTitle = "" Then
			DialogTitle = moLanguage.Text("94|Descriptor Group: ") & moLanguage.Text("2450|Select")
		End If
		moSelectionDialog.Text = DialogTitle
		moSelectionDialog.SelectedID = CType(DescGrp, BelviMex.Interop.quameTo.DescGrp).Dsgp
		moSelectionDialog.lvwList.MultiSelect = AllowMultiSelect
		moSelectionDialog.ShowDialog()
        ' On OK, each selected row's Tag holds a Dsgp, which is resolved again from the database
        ' and appended with AddRec. With multi-select, the resulting record can hold several rows.
        If moSelectionDialog.DialogResult = DialogResult.OK Then
            DescriptorGroup = New BelviMex.Interop.quameTo.DescGrp
            For Each Item In moSelectionDialog.lvwList.Items
                If Item.Selected Then
                    DescriptorGroup.AddRec(DatabaseSupport.ResolveDescGrp(moDatabase, CInt(Item.Tag)))
                End If
            Next Item
            DescGrp = DescriptorGroup
            moSelectionDialog.Dispose()
            Return True
        Else
            moSelectionDialog.Dispose()
            Return False
        End If
    End Function
	
    Private Function ShowPropertiesDialog(ByVal Form As System.Windows.Forms.Form) As Boolean
        moPropertiesDialog = New dlgProperties0(Me, moLanguage)
        moPropertiesDialog.Text = DialogTitle
        With CType(DescGrp, BelviMex.Interop.quameTo.DescGrp)
            moPropertiesDialog.txtName.Text = .Name
            moPropertiesDialog.txtDescription.Text = .Text
            moPropertiesDialog.txtAbbreviation.Text = .Abbr
            moPropertiesDialog.txtFactor.Text = .Fctr
        End With
        Try
            ' Blocks until the form closes and returns True only for OK. The Finally disposes the
            ' form even if ShowDialog throws.
            Return moPropertiesDialog.ShowDialog(Form) = System.Windows.Forms.DialogResult.OK
        Finally
            moPropertiesDialog.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Looks for an exact name match. On a hit it shows an error captioned with the properties
    ''' form's title and returns True; otherwise it falls through to the default False. It reads
    ''' moPropertiesDialog, so it relies on being called from Save.
    ''' </summary>
    Private Function NameAlreadyExists(ByVal Name As String) As Boolean
        Dim DescGrp As New BelviMex.Interop.quameTo.DescGrp
        DescGrp.Name = Name
        DescGrp.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
        If DescGrp.Find(moDatabase, 0) Then
            MsgBox(moLanguage.Text("6580|Name already exists: ") & Name, MsgBoxStyle.Critical, moPropertiesDialog.Text)
            Return True
        End If
    End Function
	
	Friend Function Save() As Boolean Implements dlgProperties0_Callback.Save
        Dim Factor As Double
        ' Unparseable factor text, for example "abc", falls back to 1, the same default the
        ' DescGrp getter gives a new record.
        If Not Double.TryParse(moPropertiesDialog.txtFactor.Text, Factor) Then
            Factor = 1
        End If
        Dim DescGrp As New BelviMex.Interop.quameTo.DescGrp

        ' Starts from a copy of the current record so its key and any other columns carry over
        ' before the edited fields overwrite them.
        DescGrp.AddRec(moDescGrp)
        DescGrp.Name = moPropertiesDialog.txtName.Text
        DescGrp.Text = moPropertiesDialog.txtDescription.Text
        DescGrp.Abbr = moPropertiesDialog.txtAbbreviation.Text
        DescGrp.Fctr = Factor
        If DescGrp.Dsgp = 0 Then
            ' The insert happens only after the duplicate-name check passes. Returning False
            ' reports the failure to the properties form.
            If NameAlreadyExists(DescGrp.Name) OrElse Not DescGrp.Add(moDatabase, 0) Then
                Return False
            End If
            Me.DescGrp = DescGrp
        Else
            ' When no field changed, nothing is written and Save still returns True. A rename that
            ' differs only in case, such as "Soil" to "SOIL", skips the duplicate check because
            ' the comparison ignores case.
            If DescGrp.Name <> moDescGrp.Name OrElse DescGrp.Text <> moDescGrp.Text OrElse DescGrp.Abbr <> moDescGrp.Abbr OrElse DescGrp.Fctr <> moDescGrp.Fctr Then
                If String.Compare(DescGrp.Name, moDescGrp.Name, True) <> 0 AndAlso NameAlreadyExists(DescGrp.Name) Then
                    Return False
                End If
                ' Marks the key as the WHERE condition so Edit updates the row with this Dsgp.
                DescGrp.DsgpFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual

                If DescGrp.Edit(moDatabase) Then
                    Me.DescGrp = DescGrp
                Else
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    Friend Sub Add(ByVal SelectedID As Integer) Implements dlgListSelect0_Callback.Add
        Dim DescriptorGroupDialog As New DescriptorGroupDialog(moDatabase, moLanguage)
        ' A nested dialog instance performs the add. On success the new group becomes the only
        ' entry in moDescGrp, so the refresh that follows preselects it.
        If DescriptorGroupDialog.AddItem(moSelectionDialog) Then
            moDescGrp.Clear()
            moDescGrp.AddRec(DescriptorGroupDialog.DescGrp)
            moSelectionDialog.mnuRefresh.PerformClick()
        End If
    End Sub

    Friend Sub Edit(ByVal ID As Integer) Implements dlgListSelect0_Callback.Edit
        Dim DescriptorGroupDialog As New DescriptorGroupDialog(moDatabase, moLanguage)
        ' After a successful edit the list is reloaded to show the new values, and the current
        ' selection record is left as it was.
        If DescriptorGroupDialog.EditItem(moSelectionDialog, ID) Then
            moSelectionDialog.mnuRefresh.PerformClick()
        End If
    End Sub

    Friend Sub Refresh() Implements dlgListSelect0_Callback.Refresh
        ' Each refresh builds a new list record ordered by name, with Buffer set to 10000 before
        ' the find. That record remains the lookup source for GoToListItem.
        moDescGrpList = New BelviMex.Interop.quameTo.DescGrp
        moDescGrpList.Buffer = 10000
        moDescGrpList.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.OrderByAscending
        If moDescGrpList.Find(moDatabase, 0) Then
            Do
                moSelectionDialog.AddListItem(moDescGrpList.Dsgp, moDescGrpList.Name, moDescGrpList.Text, moDescGrpList.Abbr, IsSelected(moDescGrpList.Dsgp))
            Loop While moDescGrpList.NextRec
        End If
    End Sub

    ''' <summary>
    ''' Walks every row of the current record from the first. Returns the default False when the
    ''' record is empty or no row matches.
    ''' </summary>
    Private Function IsSelected(ByVal ID As Integer) As Boolean
        With moDescGrp
            If .FirstRec Then
                Do
                    If .Dsgp = ID Then
                        Return True
                    End If
                Loop While .NextRec
            End If
        End With
    End Function

    ''' <summary>
    ''' Rebuilds the current record from the highlighted rows by copying each one from the list
    ''' loaded in Refresh, so Refresh must have run first.
    ''' </summary>
    Public Sub ItemSelectionChanged() Implements dlgListSelect0_Callback.ItemSelectionChanged
        With moDescGrp
            .Clear()
            For Each Item As System.Windows.Forms.ListViewItem In moSelectionDialog.lvwList.Items
                If Item.Selected AndAlso GoToListItem(CInt(Item.Tag)) Then
                    .AddRec(moDescGrpList)
                End If
            Next Item
        End With
    End Sub

    ''' <summary>
    ''' Leaves moDescGrpList positioned on the matching row so the caller's AddRec copies that row.
    ''' Returns the default False if no row has the ID.
    ''' </summary>
    Private Function GoToListItem(ByVal ID As Integer) As Boolean
        If moDescGrpList.FirstRec Then
            Do
                If ID = moDescGrpList.Dsgp Then
                    Return True
                End If
            Loop While moDescGrpList.NextRec
        End If
    End Function

End Class
