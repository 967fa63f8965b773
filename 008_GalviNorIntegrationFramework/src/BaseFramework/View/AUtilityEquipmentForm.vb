' Equipment form whose results come in two parts, both supplied by derived forms: RefreshResults
' refreshes the potential results and then the heat recovery results.
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Model

Namespace BaseFramework.View

    Public MustInherit Class AUtilityEquipmentForm
        Inherits AEquipmentForm
        Implements IHeatRecoveryEquipmentForm

#Region " Attributes "

        ''' <summary>
        ''' Assigned only after the base constructor returns, so it is still Nothing while base
        ''' construction code runs.
        ''' </summary>
        Protected mobjController As AComplexUtilityController

#End Region

#Region " Constructor "

        Protected Sub New(ByRef Controller As AComplexUtilityController,
                     ByRef ModelBase As AUtilityModel,
                     ByRef ModelProposed As AUtilityModel)

            MyBase.New(Controller, ModelBase, ModelProposed)
            mobjController = Controller
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Potential results come first on every refresh.
        ''' </summary>
        Public Overrides Sub RefreshResults()
            RefreshPotentialResults()
            RefreshHeatRecoveryResults()
        End Sub

        Public MustOverride Sub RefreshHeatRecoveryResults() Implements IHeatRecoveryEquipmentForm.RefreshHeatRecoveryResults

        Public MustOverride Sub RefreshPotentialResults() Implements IHeatRecoveryEquipmentForm.RefreshPotentialResults

#End Region


    End Class

End Namespace
