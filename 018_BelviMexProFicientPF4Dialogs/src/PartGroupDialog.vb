Imports BelviMex.Interop.quameTo
Imports BelviMex.Globalization

Public Class PartGroupDialog
    Implements dlgProperties0_Callback, dlgListSelect0_Callback

    Private moDatabase As Database
    Private moPartGrp As PartGrp
    Private moPartGrpList As PartGrp
    Private WithEvents moSelectionDialog As dlgListSelect0
    Private WithEvents moPropertiesDialog As dlgProperties0
    Public DialogTitle As String
    Private moLanguage As Language
    Public AllowMultiSelect As Boolean = False

    Public Sub New(ByVal Database As Object, ByVal Language As Language)
        ' Tasks: 1) resolve the database COM object as early as possible
        '   so that we know the database engine type early on (SPC5 on
        '   SQL or Oracle, etc)
        moDatabase = DatabaseSupport.ResolveDatabase(Database)

        ' Tasks: 1) set the language object; if the programmer does not
        '   provide one then create an English language object
        moLanguage = Language

        If moLanguage Is Nothing Then
            moLanguage = New Language(True)
        End If
    End Sub

    Public Property PartGrp() As Object
        Get
            ' Tasks: 1) create the part group object if it does not exist;
            '   failure to do this creates many other problems that would
            '   have to be checked in multiple places, so now only one
            '   check is needed here and only one place where something
            '   would have to be done if we made this a function with a
            '   boolean return type
            If moPartGrp Is Nothing Then
                moPartGrp = New PartGrp

                moPartGrp.Fctr = 1
            End If

            Return moPartGrp
        End Get
        Set(ByVal value As Object)
            moPartGrp = value
        End Set
    End Property

    Public Function AddItem(ByVal Form As Form) As Boolean
        ' Tasks: 1) reset the part group ID to 0 because we are adding a new
        '   part group
        CType(PartGrp, PartGrp).Ptgp = 0

        ' Tasks: 1) set the title; this is done here rather than completed
        '   in the language database so that if the dialog is used in
        '   another language, this can be easily changed
        If DialogTitle = "" Then DialogTitle = moLanguage.Text("83|Part Group: ") & moLanguage.Text("391|Add")

        ' Tasks: 1) show the properties dialog
        Return ShowPropertiesDialog(Form)
    End Function

    Public Function EditItem(ByVal Form As Form, ByVal Ptgp As Integer) As Boolean
        ' Tasks: 1) resolve the part group if the ID was passed; if the ID
        '   is 0 then the programmer may have set an existing part group
        '   object instead
        If Ptgp <> 0 Then PartGrp = DatabaseSupport.ResolvePartGrp(moDatabase, Ptgp)

        ' Tasks: 1) ensure that we actually have a part group to edit;
        '   resolving the passed ID may generate a zero ID
        If CType(PartGrp, PartGrp).Ptgp = 0 Then
            Throw New PF4DialogExceptions.InvalidItemException
        End If

        ' Tasks: 1) set the title; this is done here rather than completed
        '   in the language database so that if the dialog is used in
        '   another language, this can be easily changed
        If DialogTitle = "" Then DialogTitle = moLanguage.Text("83|Part Group: ") & moLanguage.Text("339|Edit") & " (" & CType(PartGrp, PartGrp).Name & ")"

        ' Tasks: 1) show the properties dialog
        Return ShowPropertiesDialog(Form)
    End Function

    Public Function SelectItem(ByVal Form As Form, ByVal Ptgp As Integer) As Boolean
        ' Tasks: 1) resolve the ID into the part group object
        moPartGrp = DatabaseSupport.ResolvePartGrp(moDatabase, Ptgp)

        ' Tasks: 1) do the rest
        Return SelectItem(Form)
    End Function

    Public Function SelectItem(ByVal Form As Form) As Boolean
        ' Tasks: 1) create the dialogs
        moSelectionDialog = New dlgListSelect0(Me, moLanguage)

        ' Tasks: 1) set the title; this is done here rather than completed
        '   in the language database so that if the dialog is used in
        '   another language, this can be easily changed
        If DialogTitle = "" Then DialogTitle = moLanguage.Text("83|Part Group: ") & moLanguage.Text("2450|Select")
        moSelectionDialog.Text = DialogTitle
        moSelectionDialog.SelectedID = CType(PartGrp, PartGrp).Ptgp
        moSelectionDialog.lvwList.MultiSelect = AllowMultiSelect

        ' Tasks: 1) show the selection dialog
        moSelectionDialog.ShowDialog()

        ' Tasks: 1) if OK was clicked then let's save our changes to the
        '   global part group object
        If moSelectionDialog.DialogResult = DialogResult.OK Then
            Dim item As ListViewItem
            Dim oPartGrp As New PartGrp

            For Each item In moSelectionDialog.lvwList.Items
                If (item.Selected) Then
                    oPartGrp.AddRec(DatabaseSupport.ResolvePartGrp(moDatabase, CType(item.Tag, Integer)))
                End If
            Next

            PartGrp = oPartGrp

            moSelectionDialog.Dispose()
            Return True
        End If

        moSelectionDialog.Dispose()
        Return False
    End Function

    Private Function ShowPropertiesDialog(ByVal Form As Form) As Boolean
        ' Tasks: 1) create the properties dialog
        moPropertiesDialog = New dlgProperties0(Me, moLanguage)

        ' Tasks: 1) set initial values
        moPropertiesDialog.Text = DialogTitle
        With CType(PartGrp, PartGrp)
            moPropertiesDialog.txtName.Text = .Name
            moPropertiesDialog.txtDescription.Text = .Text
            moPropertiesDialog.txtAbbreviation.Text = .Abbr
            moPropertiesDialog.txtFactor.Text = .Fctr
        End With

        ' Tasks: 1) show the properties dialog
        Try
            Return moPropertiesDialog.ShowDialog(Form) = DialogResult.OK
        Finally
            moPropertiesDialog.Dispose()
        End Try
    End Function

    Private Function NameAlreadyExists(ByVal Name As String) As Boolean
        Dim oPartGrp As New PartGrp

        oPartGrp.Name = Name
        oPartGrp.NameFlag = SQLFlagConstants.WhereEqual

        ' Tasks: 1) see if the part group name is already used
        If oPartGrp.Find(moDatabase, 0) Then
            MsgBox(moLanguage.Text("6580|Name already exists: ") & Name, MsgBoxStyle.Critical, moPropertiesDialog.Text)
            Return True
        End If

        Return False
    End Function

    Friend Function Save() As Boolean Implements dlgProperties0_Callback.Save
        Dim dblFactor As Double = 0

        ' Tasks: 1) convert the factor to double; if there is a problem,
        '   it defaults to 1
        If Not Double.TryParse(moPropertiesDialog.txtFactor.Text, dblFactor) Then
            dblFactor = 1
        End If

        ' Tasks: 1) create a temporary part group object
        Dim oPartGrp As New PartGrp

        ' Tasks: 1) retrieve any missing values from the original part group
        '   object including the part group ID so that it can be edited if
        '   that is the case
        oPartGrp.AddRec(moPartGrp)

        ' Tasks: 1) then assign the values from our edit dialog
        oPartGrp.Name = moPropertiesDialog.txtName.Text
        oPartGrp.Text = moPropertiesDialog.txtDescription.Text
        oPartGrp.Abbr = moPropertiesDialog.txtAbbreviation.Text
        oPartGrp.Fctr = dblFactor

        If oPartGrp.Ptgp = 0 Then
            ' Tasks: 1) ensure that the name does not already exist because
            '   we must preventively catch this problem since the part group
            '   ID is automatically generated by the database; otherwise we
            '   may add a record with a duplicate name
            If NameAlreadyExists(oPartGrp.Name) Then
                Return False
            End If

            ' Tasks: 1) the record was added so subsequently update the part
            '   group object so that others will know and we will not
            '   continue to re-add the part group when we say "Add Another"
            If oPartGrp.Add(moDatabase, 0) Then
                PartGrp = oPartGrp
            Else
                Return False
            End If
        Else
            ' Tasks: 1) if there were no changes were found then don't
            '   continue.
            If oPartGrp.Name = moPartGrp.Name _
                    AndAlso oPartGrp.Text = moPartGrp.Text _
                    AndAlso oPartGrp.Abbr = moPartGrp.Abbr _
                    AndAlso oPartGrp.Fctr = moPartGrp.Fctr Then

                ' Tasks: 1) no changes were found so pretend like the save worked
            Else
                ' Tasks: 1) ensure that the new name does not already exist
                '   when the name was changed
                If String.Compare(oPartGrp.Name, moPartGrp.Name, True) <> 0 Then
                    If NameAlreadyExists(oPartGrp.Name) Then
                        Return False
                    End If
                End If

                ' Tasks: 1) define our index to the modified part group
                oPartGrp.PtgpFlag = SQLFlagConstants.WhereEqual

                ' Tasks: 1) if the edit was successful then set the original
                '   part group equal to the new part group
                If oPartGrp.Edit(moDatabase) Then
                    PartGrp = oPartGrp
                Else
                    Return False
                End If
            End If
        End If

        Return True
    End Function

    Friend Sub Add(ByVal SelectedID As Integer) Implements dlgListSelect0_Callback.Add
        Dim oPartGrpGUI As New PartGroupDialog(moDatabase, moLanguage)
        If oPartGrpGUI.AddItem(moSelectionDialog) Then
            moPartGrp.Clear()
            moPartGrp.AddRec(oPartGrpGUI.PartGrp)
            moSelectionDialog.mnuRefresh.PerformClick()
        End If
    End Sub

    Friend Sub Edit(ByVal ID As Integer) Implements dlgListSelect0_Callback.Edit
        Dim oPartGrpGUI As New PartGroupDialog(moDatabase, moLanguage)
        If oPartGrpGUI.EditItem(moSelectionDialog, ID) Then
            moSelectionDialog.mnuRefresh.PerformClick()
        End If
    End Sub

    Friend Sub Refresh() Implements dlgListSelect0_Callback.Refresh
        ' Tasks: 1) select the part groups from the database
        moPartGrpList = New PartGrp
        moPartGrpList.Buffer = 10000

        ' Tasks: 2) set the master database name flag to order by ascending so
        '   that all part groups are listed in alphanumeric order
        moPartGrpList.NameFlag = SQLFlagConstants.OrderByAscending

        ' Tasks: 1) find part groups
        If moPartGrpList.Find(moDatabase, 0) Then
            ' Tasks: 1) add all the rows to the list
            Do
                moSelectionDialog.AddListItem(moPartGrpList.Ptgp, moPartGrpList.Name, moPartGrpList.Text, moPartGrpList.Abbr, IsSelected(moPartGrpList.Ptgp))
            Loop While moPartGrpList.NextRec
        End If
    End Sub

    Private Function IsSelected(ByVal ID As Integer) As Boolean
        Dim oRec As PartGrp
        oRec = moPartGrp

        If oRec.FirstRec Then
            Do
                If oRec.Ptgp = ID Then Return True
            Loop While oRec.NextRec
        End If

        Return False
    End Function

    Public Sub ItemSelectionChanged() Implements dlgListSelect0_Callback.ItemSelectionChanged
        Dim oRec As PartGrp
        oRec = moPartGrp
        oRec.Clear()

        Dim item As ListViewItem
        For Each item In moSelectionDialog.lvwList.Items
            If (item.Selected) Then
                If (GoToListItem(CType(item.Tag, Integer))) Then
                    oRec.AddRec(moPartGrpList)
                End If
            End If
        Next
    End Sub
    Private Function GoToListItem(ByVal ID As Integer) As Boolean
        If moPartGrpList.FirstRec Then
            Do
                If ID = moPartGrpList.Ptgp Then Return True
            Loop While moPartGrpList.NextRec
        End If

        Return False
    End Function
End Class
