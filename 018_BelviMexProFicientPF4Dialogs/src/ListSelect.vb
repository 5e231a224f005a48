' Declares two callback interfaces that share selection-change, refresh, add and edit members
' taking an integer ID; the second adds group, location and no-filter members.
Imports System.Windows.Forms

Imports BelviMex.Desktop
Imports BelviMex.UI

Friend Interface dlgListSelect0_Callback

    Sub ItemSelectionChanged()

    Sub Refresh()
    Sub Add(ByVal SelectedID As Integer)
    Sub Edit(ByVal SelectedID As Integer)

End Interface

Friend Interface dlgListSelect1_Callback

    Sub ItemSelectionChanged()

    Sub Refresh()

    Sub Add(ByVal SelectedID As Integer)
    Sub Edit(ByVal SelectedID As Integer)

    Sub FilterByGroup(ByVal SelecterdID As Integer)
    Sub FilterByLocation(ByVal SelectedID As Integer)
    Sub FilterByNone()
    ''' <summary>
    ''' Declared read-only, so callers through this interface can only query the flag, not set it.
    ''' </summary>
    ReadOnly Property AllowFilterByLocation() As Boolean

End Interface
