' Holds the MASTER_DATABASE settings section: a company name, a provider name and a connection
' string, each marked by its attribute as not allowed to be empty. Values arriving by name through
' SetProperty are stored directly, except the connection string, which is decrypted first.
' IsComplete reports whether all three ended up non-empty.
Imports System.Configuration
Imports BelviMex.Utility

Namespace Utility

    Public Class AppSettingsConnectionStringObject
        Inherits ApplicationSettingObject


        Private _companyName As String
        Private _providerName As String
        Private _connectionString As String

#Region "Public Properties"

        ' The name of the configuration file section.
        Public Overrides ReadOnly Property SectionName() As String
            Get
                Return "MASTER_DATABASE"
            End Get
        End Property

        <AppSettingProperty(PropertyName:="CompanyName", _
           AllowEmptyValue:=False)> _
        Public Property CompanyName() As String
            Get
                Return Me._companyName
            End Get
            Set(ByVal Value As String)
                Me._companyName = Value
            End Set
        End Property

        <AppSettingProperty(PropertyName:="ProviderName", _
           AllowEmptyValue:=False)> _
        Public Property ProviderName() As String
            Get
                Return Me._providerName
            End Get
            Set(ByVal Value As String)
                Me._providerName = Value
            End Set
        End Property

        <AppSettingProperty(PropertyName:="ConnectionString", _
           AllowEmptyValue:=False)> _
        Public Property ConnectionString() As String
            Get
                Return Me._connectionString
            End Get
            Set(ByVal Value As String)
                Me._connectionString = Value
            End Set
        End Property

        ''' <summary>
        ''' Checks the backing fields, so it also catches values assigned through the plain property
        ''' setters or a connection string that came back empty.
        ''' </summary>
        Public ReadOnly Property IsComplete() As Boolean
            Get
                If String.IsNullOrEmpty(Me._companyName) Then Return False
                If String.IsNullOrEmpty(Me._providerName) Then Return False
                If String.IsNullOrEmpty(Me._connectionString) Then Return False
                Return True
            End Get
        End Property

#End Region

#Region "Public Methods"

        Public Overrides Sub SetProperty( _
           ByVal propertyName As String, ByVal propertyValue As String)

            ' Names are matched case-sensitively, and unknown names are ignored without error.
            Select Case propertyName
                Case "CompanyName"
                    Me._companyName = propertyValue
                Case "ProviderName"
                    Me._providerName = propertyValue
                Case "ConnectionString"
                    ' Only this path decrypts; assigning ConnectionString through its property
                    ' setter stores the text unchanged.
                    Dim cc As ConnectionStringCrypt = New ConnectionStringCrypt
                    Me._connectionString = cc.Decrypt(propertyValue)
            End Select

        End Sub

#End Region

    End Class

End Namespace
