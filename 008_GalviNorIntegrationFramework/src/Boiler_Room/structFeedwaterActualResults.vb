' Holds one computed set of feedwater results as unit-typed quantities. Reset produces a set in
' which every quantity is -1, and Equals compares two sets field by field.
Namespace Boiler_Room

    Public Structure structFeedwaterActualResults
        Public FinalTemperature As Units.Temperature
        Public Flow As Units.MassFlow
        Public EnergyRequired As Units.HeatLoad
        Public MakeupEnergyRecovered As Units.HeatLoad
        Public CondensateEnergyRecovered As Units.HeatLoad
        Public TotalEnergyRecovered As Units.HeatLoad
        Public MixWithCondensateFlowRate As Units.MassFlow

        ''' <summary>
        ''' Reset is the function's implicit return variable, so each assignment fills the returned
        ''' copy; all seven fields are set and none is left at its default.
        ''' </summary>
        Public Shared Function Reset() As structFeedwaterActualResults
            Reset.FinalTemperature = New Units.Temperature(-1)
            Reset.Flow = New Units.MassFlow(-1)
            Reset.EnergyRequired = New Units.HeatLoad(-1)
            Reset.MakeupEnergyRecovered = New Units.HeatLoad(-1)
            Reset.CondensateEnergyRecovered = New Units.HeatLoad(-1)
            Reset.TotalEnergyRecovered = New Units.HeatLoad(-1)
            Reset.MixWithCondensateFlowRate = New Units.MassFlow(-1)
        End Function

        ''' <summary>
        ''' Overloads Equals for this structure type and stops at the first differing field,
        ''' delegating each comparison to that quantity type's own Equals; it returns True only when
        ''' all seven fields match.
        ''' </summary>
        Public Function Equals(ByVal other As structFeedwaterActualResults) As Boolean
            ' NOTE: There is something wrong with the value equality operator in the Units package.  It will say it is true when one value is NaN, but not the other...
            If Not FinalTemperature.Equals(other.FinalTemperature) Then Return False
            If Not Flow.Equals(other.Flow) Then Return False
            If Not EnergyRequired.Equals(other.EnergyRequired) Then Return False
            If Not MakeupEnergyRecovered.Equals(other.MakeupEnergyRecovered) Then Return False
            If Not CondensateEnergyRecovered.Equals(other.CondensateEnergyRecovered) Then Return False
            If Not TotalEnergyRecovered.Equals(other.TotalEnergyRecovered) Then Return False
            If Not MixWithCondensateFlowRate.Equals(other.MixWithCondensateFlowRate) Then Return False

            Return True
        End Function

    End Structure
End Namespace
