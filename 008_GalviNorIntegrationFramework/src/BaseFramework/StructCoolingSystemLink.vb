Namespace BaseFramework

    ''' <summary>
    ''' A compressor stage a cooling system can be linked to: its name and the temperature of the
    ''' air leaving its cooler.
    ''' </summary>
    Public Structure StructCoolingSystemLink
        Dim Name As String
        Dim Tout As GalviNor.Units.Temperature
    End Structure

End Namespace
