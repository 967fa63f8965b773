' Holds one stream's report row entirely as strings, so no unit conversion or number formatting
' happens here. The constructor copies each argument into the field of the same name.
Namespace BaseFramework.Reporting
Public Structure ListOfStreamLine
    Dim StreamName As String
    Dim Duty As String
    Dim Tin As String
    Dim Tout As String
    Dim DTmin As String
    Dim HeatRate As String 'Heat flow [kJ/C-hr]
    Dim FluidType As String
    Dim HeatExchanger As String

    Public Sub New(ByVal StreamName As String, ByVal Duty As String, ByVal Tin As String, ByVal Tout As String,
                   ByVal DTmin As String, ByVal HeatRate As String, ByVal FluidType As String, ByVal HeatExchanger As String)
        Me.StreamName = StreamName
        Me.Duty = Duty
        Me.Tin = Tin
        Me.Tout = Tout
        Me.DTmin = DTmin
        Me.HeatRate = HeatRate
        Me.FluidType = FluidType
        Me.HeatExchanger = HeatExchanger
    End Sub

End Structure
End Namespace
