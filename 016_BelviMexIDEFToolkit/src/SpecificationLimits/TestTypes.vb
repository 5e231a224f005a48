Namespace SpecificationLimits
    ''' <summary>
    ''' The numbers match MDIMeasurementTypes (1, 2, 4), but the two enums are separate types.
    ''' </summary>
    Public Enum TestTypes
        Variable = 1
        Defects = 2
        Defectives = 4
    End Enum
End Namespace
