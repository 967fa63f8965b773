Imports System.Windows.Markup
Imports GalviNor.Units

Namespace HeatExchange.PinchII.EnvironmentEditor

    ''' <summary>
    ''' A unit as the unit combo boxes list it. One item per unit, so a unit and its item always
    ''' meet (UnitRessourceConverter).
    ''' </summary>
    Public Class UnitResource
        Private Shared ReadOnly _Items As New Dictionary(Of AUnit, UnitResource)

        Private Sub New(ByVal unit As AUnit)
            Me.Unit = unit
        End Sub

        Public ReadOnly Property Unit As AUnit

        Public ReadOnly Property ShortCaption As String
            Get
                Return Unit.Denotation
            End Get
        End Property

        Public Shared Function ForUnit(ByVal unit As AUnit) As UnitResource
            Dim item As UnitResource = Nothing
            If Not _Items.TryGetValue(unit, item) Then
                item = New UnitResource(unit)
                _Items.Add(unit, item)
            End If
            Return item
        End Function

        Public Shared Function ForUnits(ByVal units As IEnumerable(Of AUnit)) As List(Of UnitResource)
            Return units.Select(Function(u) ForUnit(u)).ToList()
        End Function
    End Class

    ''' <summary>
    ''' The energy rate (heat load) units, for a combo box's ItemsSource.
    ''' </summary>
    Public Class EnergyRateUnitsResource
        Inherits MarkupExtension

        Public Overrides Function ProvideValue(ByVal serviceProvider As IServiceProvider) As Object
            Return UnitResource.ForUnits(HeatLoad.Unit.BaseUnit.AllUnits)
        End Function
    End Class

    ''' <summary>
    ''' The temperature units, for a combo box's ItemsSource.
    ''' </summary>
    Public Class TemperatureUnitsResource
        Inherits MarkupExtension

        Public Overrides Function ProvideValue(ByVal serviceProvider As IServiceProvider) As Object
            Return UnitResource.ForUnits(Temperature.Unit.BaseUnit.AllUnits)
        End Function
    End Class

    ''' <summary>
    ''' Settings of the mouse wheel on a selector: FlipValue turns the wheel's direction round.
    ''' </summary>
    Public Class SelectorMouseWheelBehavior
        Public Property FlipValue As Boolean
    End Class

End Namespace
