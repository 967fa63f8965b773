''' <summary>
''' Members are numbered from 0 in declaration order, so reordering changes the stored values.
''' </summary>
<Serializable()>
Public Enum AirSource As Integer
    'Boiler room floor
    BoilerRoomFloor
    'Boiler room ceiling
    BoilerRoomCeiling
    'Air compressor cooling air
    AirCompressorCooling
    'Exterior
    Exterior
    'Other
    Other
End Enum
