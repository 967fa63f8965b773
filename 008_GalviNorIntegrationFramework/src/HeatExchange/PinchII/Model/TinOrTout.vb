Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' used to define if a child division is modifying or extracted fom its inlet Tin or Tout
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum TinOrTout
        ''' <summary>
        ''' Tin = 0 is the default for an unset field.
        ''' </summary>
        Tin
        Tout
    End Enum
End Namespace
