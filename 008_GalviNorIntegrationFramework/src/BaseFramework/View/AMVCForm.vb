' Holds the controller and the base and proposed models for a form, and carries out the report
' actions by passing the form's Name to the controller.
#Region " Imports "

Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.LanguageResources

#End Region

Namespace BaseFramework.View

    Public MustInherit Class AMVCForm
        Inherits AForm
        Implements IReportBuilderForm

#Region " Attributes "

        ''' <summary>
        ''' Nothing when the parameterless constructor was used, which is why the report methods
        ''' check it before use.
        ''' </summary>
        Protected mobjController As ABaseProposedController
        Protected mobjModelBase As AEquipmentsModel
        Protected mobjModelProposed As AEquipmentsModel

#End Region

#Region " Methods "

#Region " Constructor "

        ''' <summary>
        ''' For the designer and the forms that set their controller and models later.
        ''' </summary>
        Protected Sub New()
        End Sub

        Protected Sub New(ByRef Controller As ABaseProposedController, ByRef ModelBase As AEquipmentsModel, ByRef ModelProposed As AEquipmentsModel)
            mobjController = Controller
            mobjModelBase = ModelBase
            mobjModelProposed = ModelProposed
        End Sub

#End Region

        ''' <summary>
        ''' Prints the report of the equipment named like this form and does nothing without a
        ''' controller; ShowPdfReport below follows the same rule.
        ''' </summary>
        Public Sub PrintReport() Implements IReportBuilderForm.PrintReport
            If mobjController Is Nothing Then Exit Sub
            mobjController.PrintEquipmentReport(Me.Name)
        End Sub

        Public Sub ShowPdfReport() Implements IReportBuilderForm.ShowPdfReport
            If mobjController Is Nothing Then Exit Sub
            mobjController.ShowEquipmentPdfReport(Me.Name)
        End Sub

#End Region

    End Class

End Namespace
