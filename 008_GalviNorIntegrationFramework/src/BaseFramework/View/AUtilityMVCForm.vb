#Region " Imports "

Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Model

#End Region

Namespace BaseFramework.View

    ''' <summary>
    ''' MVC form of a utility module: its controller is a complex utility controller and its base
    ''' and proposed models are utility models, kept in the fields of AMVCForm.
    ''' </summary>
    Public MustInherit Class AUtilityMVCForm
        Inherits AMVCForm

        ''' <summary>
        ''' The models of a utility module, as the utility forms read them (Room ...).
        ''' </summary>
        Protected Shadows mobjModelBase As AUtilityModel
        Protected Shadows mobjModelProposed As AUtilityModel

        Protected Sub New(ByRef Controller As AComplexUtilityController,
                          ByRef ModelBase As AUtilityModel,
                          ByRef ModelProposed As AUtilityModel)

            MyBase.New(Controller, ModelBase, ModelProposed)
            mobjModelBase = ModelBase
            mobjModelProposed = ModelProposed
        End Sub

    End Class

End Namespace
