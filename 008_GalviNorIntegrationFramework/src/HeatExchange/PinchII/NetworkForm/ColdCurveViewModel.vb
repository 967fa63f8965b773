Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm.ClientModel


Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' A class to represent a cold <see cref="CurveViewModel">curve</see> (<see cref="IColdCurve">ICold curve</see>)
    ''' ViewModel MVVM 
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ColdCurveViewModel
        Inherits CurveViewModel
        Implements IColdCurve

#Region "Constructor"

        ''' <summary>
        ''' Adds no behaviour of its own. Implementing IColdCurve is what lets PopulatePoints route
        ''' cold target points to this curve.
        ''' </summary>
        Public Sub New(concreteObjet As IColdCurve)
            MyBase.New(concreteObjet)
        End Sub

#End Region 'Constructor

    End Class
End Namespace
