' Declares a callback interface with refresh, add and edit members keyed by
' LocationDialog.LocationTypes values and an integer ID.
Imports System
Imports System.Windows.Forms

Imports BelviMex.ProFicient

Imports BelviMex.UI
Imports BelviMex.Desktop
Imports BelviMex.IDB

Friend Interface dlgLocationSelect_Callback
    Sub Refresh()
    ''' <summary>
    ''' Add takes two LocationTypes values: Type, plus a SelectedType that pairs with SelectedID.
    ''' </summary>
    Sub Add(ByVal Type As LocationDialog.LocationTypes, _
            ByVal SelectedType As LocationDialog.LocationTypes, _
            ByVal SelectedID As Integer)

    Sub Edit(ByVal SelectedType As LocationDialog.LocationTypes, ByVal SelectedID As Integer)

End Interface
