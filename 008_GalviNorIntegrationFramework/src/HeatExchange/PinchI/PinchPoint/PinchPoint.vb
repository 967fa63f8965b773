Imports GalviNor.Integration.Framework.BaseFramework

Namespace HeatExchange.PinchI.PinchPoint

    ''' <summary>
    ''' Contains the information regarding a point in a pinch analysis when the temperature become pinches
    ''' i.e. when the heating and cooling curve going top toward bottom color each other
    ''' Contain hot curve and cold curve segments
    ''' </summary>
    <System.Xml.Serialization.XmlType(TypeName:="PinchPointPinch1")>
    Public Class PinchPoint

        ''' <summary>
        ''' Contains the first X value of composite curve pinched (Hotter curve, or the cooled down process stream pinched)
        ''' X represents the cold heat load and Y the temperature
        ''' </summary>
        Private mdblCourbe1X As Units.HeatLoad

        ''' <summary>
        ''' Contains the first Y value of composite curve pinched
        ''' X represents the heat load and Y the temperature
        ''' </summary>
        Private mdblCourbe1Y As Units.Temperature

        ''' <summary>
        ''' Contains the second hot curve X value of composite curve pinched
        ''' X represents the hot heat load and Y the temperature
        ''' </summary>
        Private mdblCourbe2XHot As Units.HeatLoad

        ''' <summary>
        ''' Contains the second Y value of composite curve pinched
        ''' X represents the heat load and Y the temperature
        ''' </summary>
        Private mdblCourbe2Y As Units.Temperature

        ''' <summary>
        ''' Contains the second cold curve X value of composite curve pinched
        ''' X represents the cold heat load and Y the temperature
        ''' </summary>
        Private mdblCourbe2XCold As Units.HeatLoad


        ''' <summary>
        ''' Contains the first X value of composite curve pinched (Hotter curve, or the cooled down process stream pinched)
        ''' X represents the cold heat load and Y the temperature
        ''' </summary>
        Public Property Courbe1X() As Units.HeatLoad
            Get
                Return mdblCourbe1X
            End Get
            Set(value As Units.HeatLoad)
                mdblCourbe1X = value
            End Set
        End Property

        ''' <summary>
        ''' Contains the first Y value of composite curve pinched
        ''' X represents the heat load and Y the temperature
        ''' </summary>
        Public Property Courbe1Y() As Units.Temperature
            Get
                Return mdblCourbe1Y
            End Get
            Set(value As Units.Temperature)
                mdblCourbe1Y = value
            End Set
        End Property

        ''' <summary>
        ''' Contains the second hot curve X value of composite curve pinched
        ''' X represents the hot heat load and Y the temperature
        ''' </summary>
        Public Property Courbe2XHot() As Units.HeatLoad
            Get
                Return mdblCourbe2XHot
            End Get
            Set(value As Units.HeatLoad)
                mdblCourbe2XHot = value
            End Set
        End Property

        ''' <summary>
        ''' Contains the second Y value of composite curve pinched
        ''' X represents the heat load and Y the temperature
        ''' </summary>
        Public Property Courbe2Y() As Units.Temperature
            Get
                Return mdblCourbe2Y
            End Get
            Set(value As Units.Temperature)
                mdblCourbe2Y = value
            End Set
        End Property

        ''' <summary>
        ''' Contains the second cold curve X value of composite curve pinched
        ''' X represents the cold heat load and Y the temperature
        ''' </summary>
        Public Property Courbe2XCold() As Units.HeatLoad
            Get
                Return mdblCourbe2XCold
            End Get
            Set(value As Units.HeatLoad)
                mdblCourbe2XCold = value
            End Set
        End Property

        ''' <summary>
        ''' Basic constructor
        ''' </summary>
        Public Sub New()
            ' XmlSerializer needs this public parameterless constructor for the XmlType-tagged
            ' class. All five values start at zero in kW and °C.
            mdblCourbe1X = New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
            mdblCourbe1Y = New Units.Temperature(Decimal.Zero, Units.Temperature.Unit.Celsius)
            mdblCourbe2XHot = New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
            mdblCourbe2Y = New Units.Temperature(Decimal.Zero, Units.Temperature.Unit.Celsius)
            mdblCourbe2XCold = New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
        End Sub

        ''' <summary>
        ''' Build a pinch point with the given values (missing values are set to zero)
        ''' </summary>
        Public Sub New(ParamArray Values As Decimal())
            ' Values are taken in the order Courbe2XHot, Courbe2Y, Courbe2XCold, Courbe1X,
            ' Courbe1Y, so the second curve point comes first.
            If Values.Length.Equals(5) Then
                ' Numbers are always read as kW for heat loads and °C for temperatures.
                mdblCourbe2XHot = New Units.HeatLoad(Values(0), Units.HeatLoad.Unit.KiloWatt)
                mdblCourbe2Y = New Units.Temperature(Values(1), Units.Temperature.Unit.Celsius)
                mdblCourbe2XCold = New Units.HeatLoad(Values(2), Units.HeatLoad.Unit.KiloWatt)
                mdblCourbe1X = New Units.HeatLoad(Values(3), Units.HeatLoad.Unit.KiloWatt)
                mdblCourbe1Y = New Units.Temperature(Values(4), Units.Temperature.Unit.Celsius)
            Else
                ' Shorter lists fill the same order from the start and set the rest to zero.
                ' New(10, 80) gives Courbe2XHot = 10 kW, Courbe2Y = 80 °C and zero for the other
                ' three.
                Select Case Values.Length
                    Case 1
                        mdblCourbe2XHot = New Units.HeatLoad(Values(0), Units.HeatLoad.Unit.KiloWatt)
                        mdblCourbe2Y = New Units.Temperature(Decimal.Zero, Units.Temperature.Unit.Celsius)
                        mdblCourbe2XCold = New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
                        mdblCourbe1X = New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
                        mdblCourbe1Y = New Units.Temperature(Decimal.Zero, Units.Temperature.Unit.Celsius)
                    Case 2
                        mdblCourbe2XHot = New Units.HeatLoad(Values(0), Units.HeatLoad.Unit.KiloWatt)
                        mdblCourbe2Y = New Units.Temperature(Values(1), Units.Temperature.Unit.Celsius)
                        mdblCourbe2XCold = New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
                        mdblCourbe1X = New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
                        mdblCourbe1Y = New Units.Temperature(Decimal.Zero, Units.Temperature.Unit.Celsius)
                    Case 3
                        mdblCourbe2XHot = New Units.HeatLoad(Values(0), Units.HeatLoad.Unit.KiloWatt)
                        mdblCourbe2Y = New Units.Temperature(Values(1), Units.Temperature.Unit.Celsius)
                        mdblCourbe2XCold = New Units.HeatLoad(Values(2), Units.HeatLoad.Unit.KiloWatt)
                        mdblCourbe1X = New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
                        mdblCourbe1Y = New Units.Temperature(Decimal.Zero, Units.Temperature.Unit.Celsius)
                    Case 4
                        mdblCourbe2XHot = New Units.HeatLoad(Values(0), Units.HeatLoad.Unit.KiloWatt)
                        mdblCourbe2Y = New Units.Temperature(Values(1), Units.Temperature.Unit.Celsius)
                        mdblCourbe2XCold = New Units.HeatLoad(Values(2), Units.HeatLoad.Unit.KiloWatt)
                        mdblCourbe1X = New Units.HeatLoad(Values(3), Units.HeatLoad.Unit.KiloWatt)
                        mdblCourbe1Y = New Units.Temperature(Decimal.Zero, Units.Temperature.Unit.Celsius)
                    ' Values beyond the fifth are ignored.
                    Case Is > 4
                        mdblCourbe2XHot = New Units.HeatLoad(Values(0), Units.HeatLoad.Unit.KiloWatt)
                        mdblCourbe2Y = New Units.Temperature(Values(1), Units.Temperature.Unit.Celsius)
                        mdblCourbe2XCold = New Units.HeatLoad(Values(2), Units.HeatLoad.Unit.KiloWatt)
                        mdblCourbe1X = New Units.HeatLoad(Values(3), Units.HeatLoad.Unit.KiloWatt)
                        mdblCourbe1Y = New Units.Temperature(Values(4), Units.Temperature.Unit.Celsius)
                    ' Reached only when no values are passed, and then every field is zero as in
                    ' the parameterless constructor.
                    Case Else
                        mdblCourbe1X = New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
                        mdblCourbe1Y = New Units.Temperature(Decimal.Zero, Units.Temperature.Unit.Celsius)
                        mdblCourbe2XHot = New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
                        mdblCourbe2Y = New Units.Temperature(Decimal.Zero, Units.Temperature.Unit.Celsius)
                        mdblCourbe2XCold = New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
                End Select
            End If
        End Sub

    End Class


    ''' <summary>
    ''' Contains all pinch points found in a pinch analysis
    ''' </summary>
    Public Class PinchPointCollection
        Inherits BaseList(Of PinchPoint)

        ''' <summary>
        ''' Basic constructor
        ''' </summary>
        Public Sub New()

        End Sub

        Public Shared Sub TracePinchPoints(ByVal Points As PinchPointCollection)

        End Sub

    End Class

End Namespace
