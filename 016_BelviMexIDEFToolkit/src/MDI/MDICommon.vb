Namespace MDI
#Region "Enumerations ------------------------------------------------------------------------------------------------"
    ''' <summary>
    ''' The values are the powers of two 1, 2 and 4, so each member sets its own bit.
    ''' </summary>
    Public Enum MDIMeasurementTypes
        Variable = 1
        Defects = 2
        Defectives = 4
    End Enum

    ''' <summary>
    ''' DisabledIncomplete is 3, which is the sum of Disabled (1) and Incomplete (2).
    ''' </summary>
    Public Enum MDISubgroupStateTypes
        SubgroupStateEnabled = 0
        SubgroupStateDisabled = 1
        SubgroupStateIncomplete = 2
        SubgroupStateDisabledIncomplete = 3
    End Enum

    ''' <summary>
    ''' Locked is 4, a bit that none of the subgroup state values 0 to 3 use.
    ''' </summary>
    Public Enum MDISubgroupStatusTypes
        SubgroupStatusNormal = 0
        SubgroupStatusLocked = 4
    End Enum
#End Region
End Namespace
