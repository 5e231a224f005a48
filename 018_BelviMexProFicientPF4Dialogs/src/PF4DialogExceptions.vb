''' <summary>
''' Groups three serializable exception types. Each has a parameterless constructor that sets a
''' fixed message, and a protected constructor that rebuilds the exception from serialized data.
''' </summary>
Public Class PF4DialogExceptions

    ''' <summary>
    ''' The attribute and the (info, context) constructor below are both needed for the exception to
    ''' be serialized and rebuilt on the other side.
    ''' </summary>
    <Serializable()> _
    Public Class NoDatabaseObjectException
        Inherits Exception

        Public Sub New()
            MyBase.New("Invalid or missing quameTo.Database object")
        End Sub

        ''' <summary>
        ''' The serialization runtime calls this when it rebuilds the exception, so the message
        ''' comes from the stored data, not the fixed text.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    <Serializable()> _
    Public Class NoDatabaseConnectionException
        Inherits Exception

        Public Sub New()
            MyBase.New("No database connection")
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    <Serializable()> _
    Public Class InvalidItemException
        Inherits Exception

        Public Sub New()
            MyBase.New("No record exists")
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class


End Class
