' Holds a ΔTmin range as three Double values, and each setter raises PropertyChanged with that
' property's name after storing the value, so bound views refresh. The setters store any value as
' given, with no range check and no test of whether the value actually changed.
Imports System.ComponentModel

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' The ΔTmin range of the target plot, shared by the curve viewers of one analysis (same
    ''' defaults as TargetPointsCalculatorService).
    ''' </summary>
    Public Class IntervalTemperture
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' The defaults give a range of 0 to 100 in a single step; the Doubles carry no unit of
        ''' their own.
        ''' </summary>
        Private _DeltaTMinimum As Double = 0
        Private _DeltaTMaximum As Double = 100
        Private _DeltaSteps As Double = 1

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Public Property DeltaTMinimum As Double
            Get
                Return _DeltaTMinimum
            End Get
            Set(ByVal value As Double)
                _DeltaTMinimum = value
                ' The name passed here must match the property name exactly, or listeners keyed on
                ' it will not refresh.
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DeltaTMinimum"))
            End Set
        End Property

        Public Property DeltaTMaximum As Double
            Get
                Return _DeltaTMaximum
            End Get
            Set(ByVal value As Double)
                _DeltaTMaximum = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DeltaTMaximum"))
            End Set
        End Property

        Public Property DeltaSteps As Double
            Get
                Return _DeltaSteps
            End Get
            Set(ByVal value As Double)
                _DeltaSteps = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DeltaSteps"))
            End Set
        End Property

    End Class
End Namespace
