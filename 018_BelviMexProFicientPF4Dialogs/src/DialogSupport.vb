''' <summary>
''' Shared helpers for the dialogs: translating captions, validating text boxes by tinting them, and
''' sorting a ListView with a sort arrow in its header. Translation walks the control tree
''' recursively, passing each Text through Language.Text and descending into child controls, context
''' menus and nested drop-down items. Validation colours a failing box with ErrorBackground and
''' restores the normal colour when it passes. ListViewSupport sets the header arrow through Win32
''' messages and installs a comparer that orders rows by one column's text.
''' </summary>
Module DialogSupport

    Public ErrorBackground As System.Drawing.Color = System.Drawing.Color.LightSalmon

    Public Sub ProcessLanguageForm(ByVal Form As System.Windows.Forms.Form, ByVal Language As BelviMex.Globalization.Language)
        ' A failed lookup for the form caption is swallowed so that the controls are still
        ' translated.
        Try
            Form.Text = Language.Text(Form.Text)
        Catch ex As Exception

        End Try
        ProcessLanguageControls(Form.Controls, Language)
    End Sub
    Public Sub ProcessLanguageControls(ByVal Controls As System.Windows.Forms.Control.ControlCollection, ByVal Language As BelviMex.Globalization.Language)
        For Each Control As System.Windows.Forms.Control In Controls
            ' Exceptions are caught per control, so one failure skips that control's children and
            ' menu but not its siblings.
            Try
                Control.Text = Language.Text(Control.Text)
                If Control.Controls.Count <> 0 Then
                    ProcessLanguageControls(Control.Controls, Language)
                End If
                If Control.ContextMenuStrip IsNot Nothing Then
                    For Each Item As System.Windows.Forms.ToolStripItem In Control.ContextMenuStrip.Items
                        Item.Text = Language.Text(Item.Text)
                        If TypeOf Item Is System.Windows.Forms.ToolStripMenuItem Then
                            ProcessLanguageToolStripMenuItem(CType(Item, System.Windows.Forms.ToolStripMenuItem), Language)
                        End If
                    Next Item
                End If
            Catch ex As Exception

            End Try
        Next Control
    End Sub
    ''' <summary>
    ''' Recurses through DropDownItems to any depth. It has no handler of its own, so an exception
    ''' here ends up in the per-control Catch of ProcessLanguageControls.
    ''' </summary>
    Private Sub ProcessLanguageToolStripMenuItem(ByVal ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem, ByVal Language As BelviMex.Globalization.Language)
        For Each Item As System.Windows.Forms.ToolStripItem In ToolStripMenuItem.DropDownItems
            Item.Text = Language.Text(Item.Text)
            If TypeOf Item Is System.Windows.Forms.ToolStripMenuItem Then
                ProcessLanguageToolStripMenuItem(CType(Item, System.Windows.Forms.ToolStripMenuItem), Language)
            End If
        Next Item
    End Sub
    
    Public Function ValidateText(ByVal Textbox As System.Windows.Forms.TextBox) As Boolean
        ' Whitespace-only text counts as empty after Trim. On success the colour returns to
        ' ButtonFace for a read-only box or Window otherwise, clearing an earlier error tint.
        If Trim(Textbox.Text).Length > 0 Then
            Textbox.BackColor = CType(IIf(Textbox.ReadOnly, System.Drawing.SystemColors.ButtonFace, System.Drawing.SystemColors.Window), System.Drawing.Color)
            Return True
        End If
        Textbox.BackColor = ErrorBackground
        Return False
    End Function
    Public Function ValidateNumeric(ByVal Textbox As System.Windows.Forms.TextBox) As Boolean
        ' Relies on the VB IsNumeric test, so an empty box fails and is tinted the same as
        ' non-numeric text.
        If IsNumeric(Textbox.Text) Then
            Textbox.BackColor = CType(IIf(Textbox.ReadOnly, System.Drawing.SystemColors.ButtonFace, System.Drawing.SystemColors.Window), System.Drawing.Color)
            Return True
        End If
        Textbox.BackColor = ErrorBackground
        Return False
    End Function

    Public Class ListViewSupport
        ''' <summary>
        ''' Three SendMessage overloads share one Win32 entry point and differ only in lParam: a
        ''' plain integer for LVM_GETHEADER, or a structure passed by reference for the column and
        ''' header messages.
        ''' </summary>
        <System.Runtime.InteropServices.DllImport("User32.dll")> _
        Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As IntPtr
        End Function

        <System.Runtime.InteropServices.DllImportAttribute("User32", CharSet:=System.Runtime.InteropServices.CharSet.Auto)> _
        Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByRef lParam As LVCOLUMN) As IntPtr
        End Function

        <System.Runtime.InteropServices.DllImportAttribute("User32", CharSet:=System.Runtime.InteropServices.CharSet.Unicode)> _
        Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByRef lParam As HDITEM) As IntPtr
        End Function

        ''' <summary>
        ''' Field order and sizes must match the native list-view column structure, because it is
        ''' marshalled by reference to LVM_SETCOLUMN.
        ''' </summary>
        <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential, CharSet:=System.Runtime.InteropServices.CharSet.Auto, Pack:=8)> _
        Private Structure LVCOLUMN
            Public mask As Integer
            Public fmt As Integer
            Public cx As Integer
            Public pszText As IntPtr
            Public cchTextMax As Integer
            Public iSubItem As Integer
            Public iImage As Integer
            Public iOrder As Integer
        End Structure

        ''' <summary>
        ''' Mirrors the native header item. Only mask and fmt are used here, but every field must
        ''' stay so the marshalled layout matches what the header messages expect.
        ''' </summary>
        <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential, CharSet:=System.Runtime.InteropServices.CharSet.Unicode)> _
        Private Structure HDITEM
            Public mask As Integer
            Public cxy As Integer
            Public pszText As IntPtr
            Public hbm As IntPtr
            Public cchTextMax As Integer
            Public fmt As Integer
            Public lParam As IntPtr
            Public iImage As Integer
            Public iOrder As Integer
            Public type As Integer
            Public pvFilter As IntPtr
            Public state As Integer
        End Structure


        ''' <summary>
        ''' Message ids are offsets from the list-view and header bases; for example, LVM_GETHEADER
        ''' is &amp;H1000 + 31 = &amp;H101F.
        ''' </summary>
        Private Const LVM_FIRST As Integer = &H1000
        Private Const LVM_GETHEADER As Integer = LVM_FIRST + 31
        Private Const LVCF_FMT = &H1
        Private Const LVCF_IMAGE = &H10
        Private Const LVCFMT_BITMAP_ON_RIGHT = &H1000

        Private Const LVM_SETCOLUMN As Integer = (LVM_FIRST + 26) '/* LVM_SETCOLUMN=LVM_FIRST+26;*/

        Private Const HDM_FIRST As Integer = &H1200
        Private Const HDM_GETITEMW As Integer = HDM_FIRST + 11
        Private Const HDM_SETITEMW As Integer = HDM_FIRST + 12
        Private Const HDI_FORMAT As Integer = &H4
        Private Const HDF_SORTDOWN As Integer = &H200
        Private Const HDF_SORTUP As Integer = &H400

        Public Sub SetSortImage(ByVal lvwSites As System.Windows.Forms.ListView, ByVal Column As Integer, ByVal SortOrder As System.Windows.Forms.SortOrder)
            Dim colnum As Integer
            Dim headerHandle As IntPtr
            Dim col As New LVCOLUMN
            ' Ascending and Descending map to the same values as HDF_SORTUP (&H400) and
            ' HDF_SORTDOWN (&H200), and None maps to 0.
            Select Case SortOrder
                Case System.Windows.Forms.SortOrder.Ascending
                    colnum = &H400
                Case System.Windows.Forms.SortOrder.Descending
                    colnum = &H200
                Case System.Windows.Forms.SortOrder.None
                    colnum = 0
            End Select
            '/* Get the handle to the Listview Header */
            headerHandle = SendMessage(lvwSites.Handle, LVM_GETHEADER, 0, 0)
            '/* Populate the LVColumn struct */
            col.mask = LVCF_FMT Or LVCF_IMAGE
            ' The bitmap-on-right flag is always set, so every order gives &H1000; the sort
            ' flags go to the header item below.
            col.fmt = LVCFMT_BITMAP_ON_RIGHT
            col.iImage = 0
            col.cchTextMax = 0
            col.cx = 0
            col.iOrder = 0
            col.iSubItem = 0
            col.pszText = 0
            '/* Send the LVM_SETCOLUMN message */

            SendMessage(lvwSites.Handle, LVM_SETCOLUMN, Column, col)

            ' Reads the header item's current format first, clears both sort bits and ORs in the
            ' new one, so the other format bits survive. For example, a format of &H4400 set to
            ' Descending becomes &H4200.
            Dim hd As New HDITEM
            hd.mask = HDI_FORMAT
            SendMessage(headerHandle, HDM_GETITEMW, Column, hd)
            hd.fmt = (hd.fmt And Not (HDF_SORTUP Or HDF_SORTDOWN)) Or colnum
            SendMessage(headerHandle, HDM_SETITEMW, Column, hd)
        End Sub

        Public Sub Sort(ByVal ListView As System.Windows.Forms.ListView, ByVal Column As Integer, ByVal SortOrder As System.Windows.Forms.SortOrder)
            ' Assigning ListViewItemSorter makes the ListView re-sort with the new comparer. The
            ' header arrow has to be set separately with SetSortImage.
            ListView.ListViewItemSorter = New ListViewSorter(Column, SortOrder)
        End Sub

        ''' <summary>
        ''' Compares two rows by the text of one sub-item using String.Compare. Ascending keeps the
        ''' argument order, and any other order, None included, swaps the arguments to sort
        ''' descending.
        ''' </summary>
        Private Class ListViewSorter
            Implements System.Collections.IComparer
            Dim col As Integer
            Dim SortOrder As System.Windows.Forms.SortOrder

            ''' <summary>
            ''' Leaves SortOrder at its default of None, which Compare treats as descending.
            ''' </summary>
            Public Sub New()
                col = 0
            End Sub

            Public Sub New(ByVal column As Integer, ByVal sortorder As System.Windows.Forms.SortOrder)
                col = column
                Me.SortOrder = sortorder
            End Sub

            Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
                If SortOrder = System.Windows.Forms.SortOrder.Ascending Then
                    ' The column index must exist in both items' SubItems, or the lookup throws
                    ' during sorting.
                    Return String.Compare(CType(x, System.Windows.Forms.ListViewItem).SubItems(col).Text, _
                        CType(y, System.Windows.Forms.ListViewItem).SubItems(col).Text)
                Else
                    Return String.Compare(CType(y, System.Windows.Forms.ListViewItem).SubItems(col).Text, _
                        CType(x, System.Windows.Forms.ListViewItem).SubItems(col).Text)
                End If
            End Function

        End Class
    End Class
End Module
