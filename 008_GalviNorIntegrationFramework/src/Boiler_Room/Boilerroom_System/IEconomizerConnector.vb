Namespace Boiler_Room.Boilerroom_System

    ''' <summary>
    ''' An equipment whose flue gas goes to an economizer, named by EconomizerName ("" when none).
    ''' </summary>
    Public Interface IEconomizerConnector
        Property EconomizerName As String
    End Interface

    ''' <summary>
    ''' A form of the boiler room showing links to boilers; the controller follows its link changes.
    ''' </summary>
    Public Interface IBoilerLinkForm
    End Interface

    ''' <summary>
    ''' A form of the boiler room showing links to economizers.
    ''' </summary>
    Public Interface IEconomizerLinkForm
    End Interface

End Namespace

Namespace Boiler_Room

    ''' <summary>
    ''' A controller that creates a feedwater stream for the deaerators named (base, proposed).
    ''' </summary>
    Public Interface ICanAddNewFeedwater
        Function AddNewFeedWater(Optional ByVal BaseDeaeratorName As String = "", Optional ByVal ProposedDeaeratorName As String = "") As BaseFramework.CustomControl.StructInput
    End Interface

End Namespace

Namespace Boiler_Room.BoilerCombustion_System

    ''' <summary>
    ''' The combustion of a boiler or water heater: it checks its data and its ashes.
    ''' </summary>
    Public Interface IBoilerCombustion
        Inherits GalviNor.Combustion.ICombustion, BaseFramework.IValidateEquipment
        Function ValidateAshes(ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem)
    End Interface

End Namespace
