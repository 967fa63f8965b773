Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' AdditionnalArea is read-only, so it is derived and cannot be assigned through this
    ''' interface.
    ''' </summary>
    Public Interface IExchanger
        Inherits IUnit

        ''' <summary>
        ''' Additionnal area required to achieve optimal solution
        ''' </summary>
        ReadOnly Property AdditionnalArea As Surface

        ''' <summary>
        ''' Current heat exchanger area
        ''' </summary>
        Property Area As Surface

        ''' <summary>
        ''' heat exchanger area held when the file was open
        ''' </summary>
        Property OriginalArea As Surface

        ''' <summary>
        '''  duty held when the file was open
        ''' </summary>
        Property OriginalDuty As HeatLoad

    End Interface
End Namespace
