Namespace Boiler_Room.Boilerroom_System

''' <summary>
''' Each Validate function takes an optional stack and returns one, so results from several calls
''' can be gathered in a single stack.
''' </summary>
Public Interface IBoilerForm
    Inherits BaseFramework.View.IReportBuilderForm

    Sub RefreshBase()
    Sub RefreshProposed()
    Sub ReloadObject(ByVal IsProposed As Boolean)

    Function ValidateForm(Optional ByVal ValidationItems As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem)
    Function ValidateBase(Optional ByVal ValidationItems As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem)
    Function ValidateProposed(Optional ByVal ValidationItems As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem)


End Interface
End Namespace
