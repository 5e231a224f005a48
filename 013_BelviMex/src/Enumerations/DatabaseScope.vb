' Declares a two-value enumeration, PrivateMDB = 0 and PriorityDB = 1, selecting a database scope.
Imports Microsoft.VisualBasic

Namespace Enumerations

    Public Enum DatabaseScope
        PrivateMDB
        PriorityDB
    End Enum

End Namespace
