' Declares three callback interfaces built around Save; the later two add category selection, and
' then group selection.
Imports System
Imports System.Windows.Forms
Imports System.Windows.Forms.Design

Imports BelviMex.ProFicient
Imports BelviMex.Desktop
Imports BelviMex.UI
Imports BelviMex.IDEF.Toolkit
Imports BelviMex.Database
Imports BelviMex.Data
Imports BelviMex.IDB

Friend Interface dlgProperties0_Callback
    Function Save() As Boolean
End Interface

Friend Interface dlgProperties1_Callback
    ''' <summary>
    ''' Unlike dlgProperties0_Callback, Save here returns Object rather than Boolean, and the
    ''' interface leaves that type open.
    ''' </summary>
    Function Save() As Object
    Sub SelectCategory()
End Interface

Friend Interface dlgProperties2_Callback
    Function Save() As Object
    Sub SelectGroup()
    Sub SelectCategory()
End Interface
