''' <summary>
''' Carries the kind of change made to a Permissions list and, when the two-argument constructor is
''' used, the Permission affected; the one-argument form leaves Item as Nothing. Both values are
''' fixed at construction.
''' </summary>
Friend Class PermissionChangeEventArgs
    Inherits EventArgs

#Region "Constructors"

    Public Sub New(ChangeType As UserToken.UserTokenChangeType)
        meChangeType = ChangeType
    End Sub

    Public Sub New(ChangeType As UserToken.UserTokenChangeType, Item As Permission)
        meChangeType = ChangeType
        moItem = Item
    End Sub

#End Region

#Region "Properties"

    Dim meChangeType As UserToken.UserTokenChangeType
    Public ReadOnly Property ChangeType() As UserToken.UserTokenChangeType
        Get
            Return meChangeType
        End Get
    End Property

    Dim moItem As Permission
    Public ReadOnly Property Item() As Permission
        Get
            Return moItem
        End Get
    End Property

#End Region

End Class
