' Wraps process-group records in add, edit and select dialogs that read and write the database.
' AddItem and EditItem fill a properties dialog from the current record, and that dialog calls
' back into Save, which checks the name and then adds or edits the record. SelectItem shows a list
' dialog that calls back into Refresh to load every group ordered by name, and into
' ItemSelectionChanged to copy the selected rows into moPrcsGrp. The list dialog's Add and Edit
' callbacks open nested instances of this class. moPrcsGrp is the shared state: it holds the
' record being edited or the current selection, and it is replaced after a successful save or
' selection.
Imports System
Imports System.Windows.Forms
Imports BelviMex.Globalization
Imports BelviMex.Interop.quameTo

Public Class ProcessGroupDialog
    Implements dlgProperties0_Callback, dlgListSelect0_Callback
    Private moDatabase As BelviMex.Interop.quameTo.Database
    ''' <summary>
    ''' Holds the record being edited, or the selected groups while the list is open; code reads it
    ''' through the PrcsGrp property, which creates it when it is Nothing.
    ''' </summary>
    Private moPrcsGrp As PrcsGrp
    ''' <summary>
    ''' Filled by Refresh; ItemSelectionChanged and GoToListItem read from it, so Refresh must have
    ''' run first.
    ''' </summary>
    Private moPrcsGrpList As PrcsGrp
    Private WithEvents moSelectionDialog As dlgListSelect0
    Private WithEvents moPropertiesDialog As dlgProperties0
    Public DialogTitle As String
    Private moLanguage As Language

    ''' <summary>
    ''' Copied onto the list view only when SelectItem opens the dialog.
    ''' </summary>
    Public AllowMultiSelect As Boolean = False

    Public Sub New(Database As Object, Language As Language)
        moDatabase = DatabaseSupport.ResolveDatabase(Database)
        moLanguage = Language
        If moLanguage Is Nothing Then
            moLanguage = New Language(True)
        End If
    End Sub

    ''' <summary>
    ''' Creates an empty record with Fctr 1 on first read, so a new group starts with factor 1. Set
    ''' accepts any object, but every reader casts it back to PrcsGrp.
    ''' </summary>
    Public Property PrcsGrp() As Object
        Get
            If moPrcsGrp Is Nothing Then
                moPrcsGrp = New PrcsGrp()
                moPrcsGrp.Fctr = 1
            End If

            Return moPrcsGrp
        End Get
        Set(value As Object)
            moPrcsGrp = value
        End Set
    End Property

    Public Function AddItem(Form As Form) As Boolean
        ' A Prgp of 0 makes Save add a new record instead of editing one.
        CType(PrcsGrp, PrcsGrp).Prgp = 0
        ' A title set by the caller is kept; the default is built only when the title is empty.
        If DialogTitle = "" Then
            DialogTitle = moLanguage.Text("85|Process Group: ") & moLanguage.Text("391|Add")
        End If
        Return ShowPropertiesDialog(Form)
    End Function

    Public Function EditItem(Form As Form, Prgp As Integer) As Boolean
        ' With Prgp 0 the record already held is edited; if its own Prgp is also 0, it is
        ' rejected.
        If Prgp <> 0 Then
            PrcsGrp = DatabaseSupport.ResolvePrcsGrp(moDatabase, Prgp)
        End If

        If CType(PrcsGrp, PrcsGrp).Prgp = 0 Then
            Throw New PF4DialogExceptions.InvalidItemException()
        End If

        If DialogTitle = "" Then
            DialogTitle = moLanguage.Text("85|Process Group: ") & moLanguage.Text("339|Edit") & " (" & CType(PrcsGrp, PrcsGrp).Name & ")"
        End If
        Return ShowPropertiesDialog(Form)
    End Function

    Public Function SelectItem(Form As Form, Prgp As Integer) As Boolean
        moPrcsGrp = DatabaseSupport.ResolvePrcsGrp(moDatabase, Prgp)
        Return SelectItem(Form)
    End Function

    Public Function SelectItem(Form As Form) As Boolean
        moSelectionDialog = New dlgListSelect0(Me, moLanguage)
        If DialogTitle = "" Then
            DialogTitle = moLanguage.Text("85|Process Group: ") & moLanguage.Text("2450|Select")
        End If
        moSelectionDialog.Text = DialogTitle
        ' Preselects the current record's id in the list.
        moSelectionDialog.SelectedID = CType(PrcsGrp, PrcsGrp).Prgp
        moSelectionDialog.lvwList.MultiSelect = AllowMultiSelect
        moSelectionDialog.ShowDialog()

        If moSelectionDialog.DialogResult = DialogResult.OK Then
            Dim colPrcsGrp As New PrcsGrp()

            ' Rebuilds the result from the rows still selected when OK closed the dialog, reading
            ' each again from the database by its Tag id; with no rows selected the result is an
            ' empty collection.
            For Each item As ListViewItem In moSelectionDialog.lvwList.Items
                If item.Selected Then
                    colPrcsGrp.AddRec(DatabaseSupport.ResolvePrcsGrp(moDatabase, CInt(item.Tag)))
                End If
            Next


            PrcsGrp = colPrcsGrp

            moSelectionDialog.Dispose()
            Return True
        Else
            moSelectionDialog.Dispose()
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True only when the dialog closes with OK; Save runs as a callback while the dialog
    ''' is open. The Finally block disposes the dialog even if ShowDialog throws.
    ''' </summary>
    Private Function ShowPropertiesDialog(Form As Form) As Boolean
        moPropertiesDialog = New dlgProperties0(Me, moLanguage)
        moPropertiesDialog.Text = DialogTitle
        With CType(PrcsGrp, PrcsGrp)
            moPropertiesDialog.txtName.Text = .Name
            moPropertiesDialog.txtDescription.Text = .Text
            moPropertiesDialog.txtAbbreviation.Text = .Abbr
            moPropertiesDialog.txtFactor.Text = CStr(.Fctr)
        End With

        Try
            Return moPropertiesDialog.ShowDialog(Form) = DialogResult.OK
        Finally
            moPropertiesDialog.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Searches for an exact match on Name; the message box takes its title from the properties
    ''' dialog, so this needs that dialog to exist.
    ''' </summary>
    Private Function NameAlreadyExists(Name As String) As Boolean
        Dim colPrcsGrp As PrcsGrp = New PrcsGrp()
        colPrcsGrp.Name = Name
        colPrcsGrp.NameFlag = SQLFlagConstants.WhereEqual
        If colPrcsGrp.Find(moDatabase, 0) Then
            MsgBox(moLanguage.Text("6580|Name already exists: ") & Name, vbCritical, moPropertiesDialog.Text)
            Return True
        Else
            Return False
        End If
    End Function

    Friend Shadows Function Save() As Boolean Implements dlgProperties0_Callback.Save
        Dim iFactor As Double
        ' Factor text that does not parse, such as "abc", becomes 1.0.
        If Double.TryParse(moPropertiesDialog.txtFactor.Text, iFactor) = False Then

            iFactor = 1.0
        End If

        ' Works on a copy, so moPrcsGrp keeps the old values for the comparison below until a
        ' write succeeds.
        Dim colPrcsGrp As New PrcsGrp()
        colPrcsGrp.AddRec(moPrcsGrp)

        colPrcsGrp.Name = moPropertiesDialog.txtName.Text
        colPrcsGrp.Text = moPropertiesDialog.txtDescription.Text
        colPrcsGrp.Abbr = moPropertiesDialog.txtAbbreviation.Text
        colPrcsGrp.Fctr = iFactor

        ' A duplicate name blocks the add; on success the copy replaces the current record.
        If colPrcsGrp.Prgp = 0 Then
            If NameAlreadyExists(colPrcsGrp.Name) Then
                Return False
            End If

            If colPrcsGrp.Add(moDatabase, 0) Then
                PrcsGrp = colPrcsGrp
            Else
                Return False
            End If
        Else
            ' If nothing changed, nothing is written and True is returned. A rename that only
            ' changes letter case, such as "Paint" to "paint", compares equal and skips the
            ' duplicate check; any other new name must not exist yet.
            If colPrcsGrp.Name = moPrcsGrp.Name AndAlso colPrcsGrp.Text = moPrcsGrp.Text AndAlso colPrcsGrp.Abbr = moPrcsGrp.Abbr AndAlso colPrcsGrp.Fctr = moPrcsGrp.Fctr Then

            ElseIf String.Compare(colPrcsGrp.Name, moPrcsGrp.Name, True) = 0 OrElse NameAlreadyExists(colPrcsGrp.Name) = False Then
                ' The edit matches the row by Prgp.
                colPrcsGrp.PrgpFlag = SQLFlagConstants.WhereEqual
                If colPrcsGrp.Edit(moDatabase) Then
                    PrcsGrp = colPrcsGrp
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' On success the new group becomes the only selection; the refresh redraws the list and marks
    ''' that group through IsSelected.
    ''' </summary>
    Friend Shadows Sub Add(SelectedID As Integer) Implements dlgListSelect0_Callback.Add
        Dim colDialog As New ProcessGroupDialog(moDatabase, moLanguage)
        If colDialog.AddItem(moSelectionDialog) Then
            moPrcsGrp.Clear()
            moPrcsGrp.AddRec(CType(colDialog.PrcsGrp, PrcsGrp))

            moSelectionDialog.mnuRefresh.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Only the list is redrawn; the selection is left as it is.
    ''' </summary>
    Friend Shadows Sub Edit(ID As Integer) Implements dlgListSelect0_Callback.Edit
        Dim colDialog As ProcessGroupDialog = New ProcessGroupDialog(moDatabase, moLanguage)
        If colDialog.EditItem(moSelectionDialog, ID) Then
            moSelectionDialog.mnuRefresh.PerformClick()
        End If
    End Sub

    Friend Shadows Sub Refresh() Implements dlgListSelect0_Callback.Refresh
        moPrcsGrpList = New PrcsGrp()
        moPrcsGrpList.Buffer = 10000
        moPrcsGrpList.NameFlag = SQLFlagConstants.OrderByAscending
        ' The first row comes from Find itself and is added before NextRec advances.
        If moPrcsGrpList.Find(moDatabase, 0) Then
            Do
                moSelectionDialog.AddListItem(moPrcsGrpList.Prgp, moPrcsGrpList.Name, moPrcsGrpList.Text, moPrcsGrpList.Abbr, IsSelected(moPrcsGrpList.Prgp))
            Loop While moPrcsGrpList.NextRec()
        End If
    End Sub

    ''' <summary>
    ''' Scans moPrcsGrp in order and moves its current record; it runs once per list row during
    ''' Refresh.
    ''' </summary>
    Private Function IsSelected(ID As Integer) As Boolean
        With moPrcsGrp
            If .FirstRec() Then
                Do
                    If .Prgp = ID Then
                        Return True
                    End If
                Loop While .NextRec()
            End If
        End With

        Return False
    End Function

    ''' <summary>
    ''' Rebuilds the selection from the selected rows by copying the matching records from
    ''' moPrcsGrpList; ids not found in the loaded list are skipped.
    ''' </summary>
    Public Sub ItemSelectionChanged() Implements dlgListSelect0_Callback.ItemSelectionChanged
        With moPrcsGrp
            .Clear()

            For Each item As ListViewItem In moSelectionDialog.lvwList.Items
                If item.Selected Then
                    If GoToListItem(CInt(item.Tag)) Then
                        .AddRec(moPrcsGrpList)
                    End If
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Leaves moPrcsGrpList positioned on the matching record so the caller's AddRec copies that
    ''' one; returns False when the id is not there.
    ''' </summary>
    Private Function GoToListItem(ID As Integer) As Boolean
        With moPrcsGrpList
            If .FirstRec() Then
                Do
                    If ID = .Prgp Then
                        Return True
                    End If
                Loop While .NextRec()
            End If
        End With
        Return False
    End Function
End Class
