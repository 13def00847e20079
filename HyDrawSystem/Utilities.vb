Public Class Utilities
    ''' <summary>The unit system of the data: metric or English (imperial). Stored as 0 and 1.</summary>
    Public Enum EnumUnitType
        Metric = 0
        English = 1
    End Enum
End Class
