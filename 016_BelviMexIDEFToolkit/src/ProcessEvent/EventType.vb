Namespace ProcessEvent
    ''' <summary>
    ''' Event kinds are numbered 1 to 10 with no gaps, and none is 0, so a variable of this type
    ''' that was never assigned matches no named member.
    ''' </summary>
    Public Enum EventType
        ControlLimit = 1
        General = 2
        SamplingViolation = 3
        SubgroupDisable = 4
        SubgroupDelete = 5
        SubgroupEdit = 6
        Downtime = 7
        AcceptanceSampling = 8
        SpecificationLimit = 9
        NetContentControl = 10
    End Enum
End Namespace
