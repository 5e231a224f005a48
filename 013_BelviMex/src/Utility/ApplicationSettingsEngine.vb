Option Strict On
Option Explicit On

Imports BelviMex.Utility.INI
Imports BelviMex.Security

Namespace Utility


#Region " ApplicationSettingAttribute "
Public MustInherit Class ApplicationSettingObject
    Inherits System.Attribute

    'Set this property on your class so that it has a Section name in the ini file.
    Public MustOverride ReadOnly Property SectionName() As String

    'You will want to override the SetProperty and extract the value from the PropertyValue parameter.
    'convert the PropertyValue to the type of the PropertyName and then save it in the class.
    Public MustOverride Sub SetProperty(ByVal propertyName As String, ByVal propertyValue As String)

End Class

''' <summary>
''' Attribute used to flag which fields to automatically assign values
''' specified in the application's .ini file.
''' </summary>
Public Class AppSettingPropertyAttribute
    Inherits Attribute

    Public Sub AppSettingProperty(ByVal propertyName As String)
        _propertyName = propertyName
        _allowEmptyValue = False
    End Sub

    Public Sub AppSettingProperty(ByVal propertyName As String, ByVal allowEmptyValue As Boolean)
        _propertyName = propertyName
        _allowEmptyValue = allowEmptyValue
    End Sub

    Public Property PropertyName() As String
        Get
            Return Me._propertyName
        End Get
        Set(ByVal Value As String)
            Me._propertyName = Value
        End Set
    End Property
    Private _propertyName As String

    Public Property AllowEmptyValue() As Boolean
        Get
            Return Me._allowEmptyValue
        End Get
        Set(ByVal Value As Boolean)
            Me._allowEmptyValue = Value
        End Set
    End Property
    Private _allowEmptyValue As Boolean

End Class
#End Region

End Namespace
