Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm.ClientModel

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' A class to represent a hot <see cref="CurveViewModel">curve</see> (<see cref="IHotCurve">IHot curve</see>)
    ''' ViewModel MVVM
    ''' </summary>
    ''' <remarks></remarks>
    Public Class HotCurveViewModel
        Inherits CurveViewModel
        Implements IHotCurve


#Region "Constructor"

        ''' <summary>
        ''' Adds no behaviour of its own. Implementing IHotCurve is what lets PopulatePoints route
        ''' hot target points to this curve.
        ''' </summary>
        Public Sub New(concreteObjet As IHotCurve)
            MyBase.New(concreteObjet)
        End Sub

#End Region 'Constructor

    End Class
End Namespace
