''' <summary>
''' Serializable two-way choice; Steam is 0, so an unset value means Steam.
''' </summary>
<Serializable()>
Public Enum HeatSource As Integer
    'Steam
    [Steam] = 0
    'Other
    [Other] = 1
End Enum
