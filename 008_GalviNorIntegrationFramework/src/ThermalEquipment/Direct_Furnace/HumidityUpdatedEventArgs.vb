' Carries a humidity value as a Humidity.Unit together with an index as event data. Unlike the
' burner event, it derives straight from EventArgs and has no proposed flag. The constructor sets
' both values through the public setters, and both stay writable afterwards.
Imports AirSteam.Units

Namespace ThermalEquipment.Direct_Furnace

    <CLSCompliant(True)> Public Class HumidityUpdatedEventArgs
        Inherits EventArgs

#Region "Attributes"
        ''' <summary>
        ''' The only constructor overwrites this -1 default with the caller's index.
        ''' </summary>
        Protected mintIndex As Integer = -1
        Protected mobjValue As Humidity.Unit = Nothing
#End Region

#Region "Properties"
        Public Property Index() As Integer
            Get
                Return mintIndex
            End Get
            Set(ByVal value As Integer)
                mintIndex = value
            End Set
        End Property

        Public Property Value() As Humidity.Unit
            Get
                Return mobjValue
            End Get
            Set(ByVal value As Humidity.Unit)
                mobjValue = value
            End Set
        End Property
#End Region

#Region "Constructor"
        Public Sub New(ByVal Index As Integer, ByVal Value As Humidity.Unit)
            Me.Index = Index
            Me.Value = Value
        End Sub
#End Region

    End Class

End Namespace
