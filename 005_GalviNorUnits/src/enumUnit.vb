''' <summary>
''' Each group has its own range: flows from 1, pressure 25, temperature 50, cost 70.
''' </summary>
Public Enum enumUnit
    [None] = 0

    CFM = 1
    kg_per_s = 2
    [Percentage] = 3
    t_per_h = 4
    kg_per_min = 5
    ' The system of a flow: SI reads it in kg/s, US in cfm.
    SI = kg_per_s
    US = CFM

    'Pressure Unit
    psig = 25
    psi = 26
    psia = 27

    'Temperature
    [Celcius] = 50
    [Kelvin] = 51

    'mass cost
    Dollar_per_year = 70
    ThousandDollar_per_year = 71

End Enum
