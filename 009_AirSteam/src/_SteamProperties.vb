''' <summary>
''' Interface de SteamProperties
''' </summary>
Public Interface _SteamProperties
    ''' <summary>
    ''' Every member here takes and returns Decimal values, so implementers fix the units.
    ''' </summary>
    Function TemperatureFromEnthalpy(ByVal Enthalpie As Decimal, ByVal Pression As Decimal) As Decimal
    Function Gibbs(ByVal Temperature As Decimal, ByVal Pression As Decimal, ByVal Volume As Decimal) As Decimal
    ''' <summary>
    ''' Unlike Gibbs and Cp, Helmholtz takes no volume argument.
    ''' </summary>
    Function Helmholtz(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal
    Function Cp(ByVal Temperature As Decimal, ByVal Pression As Decimal, ByVal Volume As Decimal) As Decimal
End Interface
