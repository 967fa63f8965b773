' Pairs a fuel with a volume flow and the fuel's CO2 ratio, holding its own cloned instances
' rather than the caller's. The public constructor clones the fuel and the flow, then derives CO2
' once from the cloned fuel. The private copy constructor behind Clone clones all three members
' instead of recomputing CO2. FlowKps, ToString and GetHashCode dereference the members directly,
' so they need a value built through a constructor.
Option Strict On

Imports GalviNor.Units

Namespace Fuel

  <Serializable()>
  Public Structure FuelMixFlowProperties
    Implements ICloneable

#Region " Properties "

    Private _Fuel As AFuel
    Public Property Fuel() As AFuel
      Get
        Return _Fuel
      End Get
      Set(ByVal value As AFuel)
        _Fuel = value
      End Set
    End Property

    Private _Flow As AbstractVolumeFlow
    Public Property Flow() As AbstractVolumeFlow
      Get
        Return _Flow
      End Get
      Set(ByVal value As AbstractVolumeFlow)
        _Flow = value
      End Set
    End Property

    Public ReadOnly Property FlowKps() As Decimal
      Get
        ' Converted on each read from the current Flow, so it follows any later assignment to
        ' Flow.
        Return Flow.Value(DirectCast(AbstractVolumeFlow.Unit.KiloPerSecond, AbstractVolumeFlow.Unit))
      End Get
    End Property

    Private _CO2 As Co2Ratio
    Public Property CO2() As Co2Ratio
      Get
        Return _CO2
      End Get
      Set(ByVal value As Co2Ratio)
        _CO2 = value
      End Set
    End Property
#End Region

#Region " Constructors "

    Public Sub New(fuelMix As IFuel, flow As AbstractVolumeFlow)
      '' Default Constructor
      If fuelMix Is Nothing Then
        ' Only the fuel is checked here; flow is dereferenced by its Clone call on the next lines.
        Throw New ArgumentNullException("fuelmix")
      End If
      ' Cloning means later changes to the caller's fuel or flow objects do not reach this value.
      Fuel = DirectCast(fuelMix.Clone(), AFuel)
      Me.Flow = DirectCast(flow.Clone(), AbstractVolumeFlow)
      ' CO2 is computed only here, so assigning Fuel afterwards leaves CO2 describing the original
      ' fuel until it is set too.
      Me.CO2 = Fuel.CalculateCO2Emissions()
    End Sub

    Private Sub New(value As FuelMixFlowProperties)
      '' Copy Constructor
      Fuel = DirectCast(value.Fuel.Clone(), AFuel)
      Me.Flow = DirectCast(value.Flow.Clone(), AbstractVolumeFlow)
      ' The copy clones the stored CO2 rather than recalculating it, so a copy keeps whatever CO2
      ' the source held.
      Me.CO2 = DirectCast(value.CO2.Clone(), Co2Ratio)
    End Sub

#End Region

#Region " Methods "

    Public Function Clone() As Object Implements ICloneable.Clone
      Clone = New FuelMixFlowProperties(Me)
    End Function

    Public Overrides Function ToString() As String
      Return String.Format("Mix {0} @ {1}", Fuel.Name, Flow.ToString())
    End Function

    Public Overrides Function GetHashCode() As Integer
      ' XOR of the three member hashes; any member hash that is Nothing-backed would throw here.
      Return Fuel.GetHashCode() Xor Flow.GetHashCode() Xor CO2.GetHashCode()
    End Function

#End Region

  End Structure

End Namespace
