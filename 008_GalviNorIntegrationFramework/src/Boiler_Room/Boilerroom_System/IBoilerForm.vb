' Declares a form that holds a base and a proposed side. It raises validation errors, tracks
' loading and room indexes, refreshes or reloads either side and validates either side or the
' whole form.
Namespace Boiler_Room.Boilerroom_System

Public Interface IBoilerForm
    Inherits BaseFramework.View.IReportBuilderForm, BaseFramework.View.IForm

    Event ValidationError As EventHandler(Of ValidationArgs)
    Property IsLoading As Boolean
    ReadOnly Property IsPrintable As Boolean
    ReadOnly Property IsBaseValid As Boolean
    ReadOnly Property IsProposedValid As Boolean
    Property BaseRoomIndex As Integer
    Property ProposedRoomIndex As Integer

    Sub RefreshBase()
    Sub RefreshProposed()
    Sub ReloadObject(ByVal IsProposed As Boolean)

    ''' <summary>
    ''' Each validator takes an optional stack and returns one, so the caller can pass results
    ''' along.
    ''' </summary>
    Function ValidateForm(Optional ByVal ValidationItems As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem)
    Function ValidateBase(Optional ByVal ValidationItems As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem)
    Function ValidateProposed(Optional ByVal ValidationItems As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem)


End Interface
End Namespace
