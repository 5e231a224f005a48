''' <summary>
''' The suppression state and processing result that a reader and its writer exchange.
''' </summary>
Public Class StateRecord

    ''' <summary>
    ''' The reader reports Enabled and Declined, the writer PartnerReady and PartnerDeclined; each
    ''' pair is one state, so each engine understands the other.
    ''' </summary>
    Public Enum States As Integer
        Enabled = 0
        Suppressed = 1
        Declined = 2
        PartnerReady = Enabled
        PartnerDeclined = Declined
    End Enum

    Public Enum IDEFResults As Integer
        IDEFGood = 0
        IDEFErrors = 1
        IDEFonHold = 2
    End Enum

    Public Property ClientID() As String = ""

    Public Property State() As States = States.Enabled

    Public Property IDEFResult() As IDEFResults = IDEFResults.IDEFGood

    Public Property ErrorMessage() As String = ""

End Class
