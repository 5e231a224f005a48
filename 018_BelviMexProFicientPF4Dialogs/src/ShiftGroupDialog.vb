' Wraps a generic properties dialog and a generic list-selection dialog so callers can add, edit
' or pick shift group records through AddItem, EditItem and SelectItem. Save, Add, Edit, Refresh
' and ItemSelectionChanged implement the callback interfaces that both dialogs are constructed
' with. moShftGrp holds the current record set shared by all these calls, and callers read it back
' through ShftGrp. moShftGrpList holds the full list loaded by Refresh and is scanned to copy
' selected rows. DialogTitle is only filled in when it is empty, so a title set beforehand wins.
Imports BelviMex
Imports BelviMex.Interop.quameTo
Imports System.Windows.Forms

Public Class ShiftGroupDialog
    Implements dlgProperties0_Callback, dlgListSelect0_Callback

    Dim moDatabase As Database
    Private moShftGrp As ShftGrp ' ShftGrp object for persistent properties
    ''' <summary>
    ''' Rebuilt on every Refresh, and GoToListItem moves its cursor, so its current record depends
    ''' on the last lookup.
    ''' </summary>
    Private moShftGrpList As ShftGrp ' ShftGrp object for working with lists
    Private WithEvents moSelectionDialog As dlgListSelect0
    Private WithEvents moPropertiesDialog As dlgProperties0
    Public DialogTitle As String
    Private moLanguage As Globalization.Language ' Language object

    ''' <summary>
    ''' When true, SelectItem gathers every selected row into one ShftGrp holding several records.
    ''' </summary>
    Public AllowMultiSelect As Boolean = False

    Public Sub New(ByVal Database As Object, ByVal Language As Globalization.Language)
        moDatabase = DatabaseSupport.ResolveDatabase(Database)
        moLanguage = Language
        ' Falls back to a default Language so the later moLanguage.Text calls always have an
        ' object.
        If moLanguage Is Nothing Then moLanguage = New Globalization.Language(True)
    End Sub

    ''' <summary>
    ''' The getter lazily creates an empty record with factor 1.0, so AddItem shows 1 in the factor
    ''' box. The setter stores the result of CloneTableObject rather than Value itself.
    ''' </summary>
    Public Property ShftGrp()
        Get
            If moShftGrp Is Nothing Then
                moShftGrp = New ShftGrp
                moShftGrp.Fctr = 1.0
            End If
            Return moShftGrp
        End Get
        Set(ByVal Value)
            moShftGrp = DatabaseSupport.CloneTableObject(Value)
        End Set
    End Property

    Public Function AddItem(ByVal Form As Windows.Forms.Form) As Boolean
        ' A zero Shgp is what sends Save down its create branch.
        CType(ShftGrp, ShftGrp).Shgp = 0
        If DialogTitle = "" Then DialogTitle = moLanguage.Text("92|Shift Group: ") & moLanguage.Text("391|Add")
        Return ShowPropertiesDialog(Form)
    End Function

    Public Function EditItem(ByVal Form As Windows.Forms.Form, ByVal Shgp As Integer) As Boolean
        ' With Shgp 0 the record already held is kept, for example one set through ShftGrp. If
        ' that is still the empty default, the next line throws.
        If Shgp <> 0 Then ShftGrp = DatabaseSupport.ResolveShftGrp(moDatabase, Shgp)
        If CType(ShftGrp, ShftGrp).Shgp = 0 Then Throw New PF4DialogExceptions.InvalidItemException
        If DialogTitle = "" Then DialogTitle = moLanguage.Text("92|Shift Group: ") & moLanguage.Text("339|Edit") & " (" & CType(ShftGrp, ShftGrp).Name & ")"
        Return ShowPropertiesDialog(Form)
    End Function

    Public Function SelectItem(ByVal Form As Windows.Forms.Form, ByVal Shgp As Integer) As Boolean
        ' This assigns the field directly and so bypasses CloneTableObject in the setter.
        moShftGrp = DatabaseSupport.ResolveShftGrp(moDatabase, Shgp)
        Return SelectItem(Form)
    End Function

    Public Function SelectItem(ByVal Form As Windows.Forms.Form) As Boolean
        moSelectionDialog = New dlgListSelect0(Me, moLanguage)
        If DialogTitle = "" Then DialogTitle = moLanguage.Text("92|Shift Group: ") & moLanguage.Text("2450|Select")
        moSelectionDialog.Text = DialogTitle
        ' Preselects the current record. With nothing loaded, the lazy default gives 0.
        moSelectionDialog.SelectedID = CType(ShftGrp, ShftGrp).Shgp
        moSelectionDialog.lvwList.MultiSelect = AllowMultiSelect
        moSelectionDialog.ShowDialog()
        If moSelectionDialog.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim loShftGrp As New ShftGrp
            ' Each selected row is reloaded from the database by its Tag, so the result holds one
            ' record per selected row, in list order.
            For Each loItem As Windows.Forms.ListViewItem In moSelectionDialog.lvwList.Items
                If loItem.Selected Then loShftGrp.AddRec(DatabaseSupport.ResolveShftGrp(moDatabase, loItem.Tag))
            Next
            ShftGrp = loShftGrp
            moSelectionDialog.Dispose()
            Return True
        End If
        moSelectionDialog.Dispose()
        Return False
    End Function

    Private Function ShowPropertiesDialog(ByVal Form As Windows.Forms.Form) As Boolean
        moPropertiesDialog = New dlgProperties0(Me, moLanguage)
        moPropertiesDialog.Text = DialogTitle
        With CType(ShftGrp, ShftGrp)
            moPropertiesDialog.txtName.Text = .Name
            moPropertiesDialog.txtDescription.Text = .Text
            moPropertiesDialog.txtAbbreviation.Text = .Abbr
            moPropertiesDialog.txtFactor.Text = .Fctr
        End With
        ' The result is captured before Dispose, and ownership goes to Form.
        Dim lbOK As Boolean = (moPropertiesDialog.ShowDialog(Form) = Windows.Forms.DialogResult.OK)
        moPropertiesDialog.Dispose()
        Return lbOK
    End Function

    ''' <summary>
    ''' Queries for an exact name match. The message uses the properties dialog's title, so this
    ''' only works while that dialog exists.
    ''' </summary>
    Private Function NameAlreadyExists(ByVal Name As String) As Boolean
        Dim loShftGrp As New ShftGrp
        loShftGrp.Name = Name
        loShftGrp.NameFlag = SQLFlagConstants.WhereEqual
        If loShftGrp.Find(moDatabase) Then
            MsgBox(moLanguage.Text("6580|Name already exists: ") & Name, MsgBoxStyle.Critical, moPropertiesDialog.Text)
            Return True
        End If
        Return False
    End Function

    'Create or edit shift group.
    Friend Function Save() As Boolean Implements dlgProperties0_Callback.Save
        Dim ldFctr As Double
        ' Parsing follows the current culture: "2.5" gives 2.5, while "abc" or an empty box gives
        ' 1.0.
        If Not Double.TryParse(moPropertiesDialog.txtFactor.Text, ldFctr) Then ldFctr = 1.0 ' Specified factor is invalid, set to 1.0

        Dim loShftGrp As New ShftGrp
        ' Starts from a copy of the current record so Shgp carries over, and moShftGrp stays
        ' unchanged unless the database call succeeds.
        loShftGrp.AddRec(moShftGrp)
        loShftGrp.Name = moPropertiesDialog.txtName.Text
        loShftGrp.Text = moPropertiesDialog.txtDescription.Text
        loShftGrp.Abbr = moPropertiesDialog.txtAbbreviation.Text
        loShftGrp.Fctr = ldFctr
        If loShftGrp.Shgp = 0 Then ' Create a new shift
            If NameAlreadyExists(loShftGrp.Name) OrElse Not loShftGrp.Add(moDatabase) Then Return False
            ShftGrp = loShftGrp
        Else
            ' If no field changed, nothing is written and Save still returns True.
            If loShftGrp.Name <> moShftGrp.Name OrElse _
               loShftGrp.Text <> moShftGrp.Text OrElse _
               loShftGrp.Abbr <> moShftGrp.Abbr OrElse _
               loShftGrp.Fctr <> moShftGrp.Fctr Then
                ' The comparison ignores case, so renaming "Night" to "night" skips the duplicate
                ' check instead of clashing with the record's own name.
                If String.Compare(loShftGrp.Name, moShftGrp.Name, True) <> 0 AndAlso NameAlreadyExists(loShftGrp.Name) Then Return False
                ' Marks Shgp as the key that Edit matches on.
                loShftGrp.ShgpFlag = SQLFlagConstants.WhereEqual
                If loShftGrp.Edit(moDatabase) Then
                    ShftGrp = loShftGrp
                Else
                    Return False ' Failed to edit object
                End If
            End If
        End If
        Return True
    End Function

    Friend Sub Add(ByVal SelectedID As Integer) Implements dlgListSelect0_Callback.Add
        ' Opens a nested dialog on the same database and language. On success the selection is
        ' replaced with the new record, and the refresh click reloads the list so the new row
        ' comes up preselected through IsSelected.
        Dim loDialog As New ShiftGroupDialog(moDatabase, moLanguage)
        If loDialog.AddItem(moSelectionDialog) Then
            moShftGrp.Clear()
            moShftGrp.AddRec(loDialog.ShftGrp)
            moSelectionDialog.mnuRefresh.PerformClick()
        End If
    End Sub

    Friend Sub Edit(ByVal ID As Integer) Implements dlgListSelect0_Callback.Edit
        Dim loDialog As New ShiftGroupDialog(moDatabase, moLanguage)
        If loDialog.EditItem(moSelectionDialog, ID) Then
            moSelectionDialog.mnuRefresh.PerformClick()
        End If
    End Sub

    Friend Sub Refresh() Implements dlgListSelect0_Callback.Refresh
        moShftGrpList = New ShftGrp
        moShftGrpList.Buffer = 10000
        ' Find returns the rows ordered by name, ascending.
        moShftGrpList.NameFlag = SQLFlagConstants.OrderByAscending
        If moShftGrpList.Find(moDatabase) Then
            Do
                ' A row starts selected when its Shgp appears anywhere in moShftGrp.
                moSelectionDialog.AddListItem(moShftGrpList.Shgp, moShftGrpList.Name, moShftGrpList.Text, moShftGrpList.Abbr, IsSelected(moShftGrpList.Shgp))
            Loop While moShftGrpList.NextRec
        End If
    End Sub

    ''' <summary>
    ''' Linear scan that resets moShftGrp's cursor with FirstRec, so its current record changes as a
    ''' side effect.
    ''' </summary>
    Private Function IsSelected(ByVal ID As Integer) As Boolean
        With moShftGrp
            If .FirstRec Then
                Do
                    If .Shgp = ID Then Return True
                Loop While .NextRec
            End If
        End With
        Return False
    End Function

    Public Sub ItemSelectionChanged() Implements dlgListSelect0_Callback.ItemSelectionChanged
        With moShftGrp
            ' The selection is rebuilt from scratch on each change. A row whose Tag is not found
            ' in moShftGrpList is skipped rather than added.
            .Clear()
            For Each loItem As Windows.Forms.ListViewItem In moSelectionDialog.lvwList.Items
                If loItem.Selected AndAlso GoToListItem(loItem.Tag) Then .AddRec(moShftGrpList)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Leaves moShftGrpList positioned on the matching record, which is what AddRec copies in
    ''' ItemSelectionChanged.
    ''' </summary>
    Private Function GoToListItem(ByVal ID As Integer) As Boolean
        If moShftGrpList.FirstRec Then
            Do
                If ID = moShftGrpList.Shgp Then Return True
            Loop While moShftGrpList.NextRec
        End If
        Return False
    End Function

End Class
