' Holds the descriptive fields of one error (a numeric id, name, details, module and procedure
' names, code and description) as a plain data holder. The constructors are Friend, so only code
' in the same assembly can create instances, while the read-write properties let any caller change
' each field afterwards. Client is not stored; it is worked out from Details on every read.
Namespace Diagnostics

    Public Class ErrorInfo
        
        ''' <summary>
        ''' ErrorID starts at -1 and the strings start empty, so an instance built with the
        ''' parameterless constructor reports no id and blank text rather than Nothing.
        ''' </summary>
        Private mintErrorID As Integer = -1
        Private mstrName As String = ""
        Private mstrDetails As String = ""
        Private mstrModuleName As String = ""
        Private mstrProcedureName As String = ""
        Private mstrCode As String = ""
        Private mstrDescription As String = ""
        Private mboolClient As Boolean = False
        
#Region " Constructors "

        Friend Sub New()

            MyBase.New()

        End Sub
        
        Friend Sub New(ex As Exception)
            
            MyBase.New()
            
        End Sub
        
        ''' <summary>
        ''' Copies each argument into its field unchanged and without checks, so passing Nothing for
        ''' Details leaves that field Nothing, which Client cannot then read.
        ''' </summary>
        Friend Sub New( _
            ErrorID As Integer, _
            Name As String, _
            Details As String, _
            ModuleName As String, _
            ProcedureName As String, _
            Code As String, _
            Description As String)
            
            MyBase.New()
            
            mintErrorID = ErrorID
            mstrName = Name
            mstrDetails = Details
            mstrModuleName = ModuleName
            mstrProcedureName = ProcedureName
            mstrCode = Code
            mstrDescription = Description
            
        End Sub

#End Region

#Region " Properties "

        Public Property ErrorID() As Integer
            
            Get
                Return mintErrorID
            End Get
            
            Set(ByVal Value As Integer)
                mintErrorID = Value
            End Set
            
        End Property

        Public Property Name() As String
            
            Get
                Return mstrName
            End Get
            
            Set(ByVal Value As String)
                mstrName = Value
            End Set
            
        End Property

        Public Property Details() As String
            
            Get
                Return mstrDetails
            End Get
            
            Set(ByVal Value As String)
                mstrDetails = Value
            End Set
            
        End Property

        Public Property ModuleName() As String
            
            Get
                Return mstrModuleName
            End Get
            
            Set(ByVal Value As String)
                mstrModuleName = Value
            End Set
            
        End Property

        Public Property ProcedureName() As String
            
            Get
                Return mstrProcedureName
            End Get
            
            Set(ByVal Value As String)
                mstrProcedureName = Value
            End Set
            
        End Property

        Public Property Code() As String
            
            Get
                Return mstrCode
            End Get
            
            Set(ByVal Value As String)
                mstrCode = Value
            End Set
            
        End Property

        Public Property Description() As String
            
            Get
                Return mstrDescription
            End Get
            
            Set(ByVal Value As String)
                mstrDescription = Value
            End Set
            
        End Property

        ''' <summary>
        ''' Worked out on each read from Details, so changing Details through its setter changes
        ''' this result.
        ''' </summary>
        Public ReadOnly Property Client() As Boolean
            
            Get
                ' String.Contains is case-sensitive and matches anywhere in the text: Details
                ' "timeout <net> socket" gives True, "<NET>" gives False, and Details must not be
                ' Nothing.
                If mstrDetails.Contains("<net>") Then Return True
                Return False
            End Get
            
        End Property
        
#End Region
        
    End Class

End Namespace
