' Pairs a property name with a specific-heat coefficient; the constructor always reads the raw
' decimal as kilojoules per kilogram per degree Celsius.
Imports GalviNor.Units

Namespace HeatExchange.Stream
    Public Structure PhysicalProperty

        Public Property Name() As String
        Public Property PropertyCoefficient() As SpecificHeat

        Public Sub New(ByVal name As String, ByVal coefficient As Decimal)

            Me.Name = name
            Me.PropertyCoefficient = New SpecificHeat(coefficient, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)

        End Sub

    End Structure
End Namespace
