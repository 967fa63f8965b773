' Wraps a highlight curve model for display. IsHot reads and writes the wrapped model's flag,
' which is how the composite plotter tells hot highlights from cold ones.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm.ClientModel
Namespace HeatExchange.PinchII.NetworkForm
    Public Class HighlightCurveViewModel
        Inherits CurveViewModel
        Implements IHighlightCurve

#Region "Properties"
        ''' <summary>
        ''' The constructor accepts only an IHighlightCurve, so TryCast finds one here until
        ''' disposal sets _Curve to Nothing.
        ''' </summary>
        Public Property IsHot As Boolean Implements IHighlightCurve.IsHot
            Get
                Return TryCast(_Curve, IHighlightCurve).IsHot
            End Get
            Set(ByVal value As Boolean)
                TryCast(_Curve, IHighlightCurve).IsHot = value
            End Set
        End Property
#End Region

        Public Sub New(ByVal concreteObjet As IHighlightCurve)
            MyBase.New(concreteObjet)
        End Sub

    End Class
End Namespace
