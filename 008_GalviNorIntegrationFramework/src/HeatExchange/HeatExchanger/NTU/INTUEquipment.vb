' Heat-recovery exchanger equipment carrying an NTU calculator, a flag for using the NTU method, a
' specific heat and a read-only condensing flag.
Imports GalviNor.Units
Namespace HeatExchange.HeatExchanger.NTU
    <CLSCompliant(True)>
    Public Interface INTUEquipment
        Inherits HeatRecovery.IHeatRecoveryExchanger, HeatRecovery.IHeatRecoveryEquipment

        Property NTUCalculator As NTUCalculator

        Property UseNTUMethod As Boolean
        Property Cp As SpecificHeat
        ReadOnly Property CanCondense As Boolean
    End Interface
End Namespace
