#Region "Imports"

Option Strict On
Option Explicit On

Imports GalviNor.Units
#End Region


Namespace HeatExchange.PinchII.Model
    ' Pinchpoint  values:
    ' The first four points (1X, 1Y, 2X, and 2Y) are the end points of the T-H (temperature-enthalpy) 
    ' curve that depicts graphically the heat energy that must be added to or removed from the stream 
    ' to change its temperature while keeping the fluid value the same.
    ' The first two points define one end of the stream while the second two define the other end of the stream.

    ''' <summary> This class represents a pinch point that needs to be serialize into XML file. </summary>
    Public Class PinchPoint
        Implements ICloneable, IDisposable

        ''' <summary>
        ''' First point of the stream curve
        ''' </summary>
        ''' <remarks>
        ''' XA
        ''' </remarks>
        Public Property Courbe1X As Units.HeatLoad

        ''' <summary>
        ''' First point of the stream curve
        ''' </summary>
        ''' <remarks>
        ''' YA
        ''' </remarks>
        Public Property Courbe1Y As Units.Temperature

        ''' <summary>
        ''' Second point of the stream curve for Hot stream
        ''' </summary>
        ''' <remarks>
        ''' XB hot
        ''' </remarks>
        Public Property Courbe2XHot As Units.HeatLoad

        ''' <summary>
        ''' Second point of the stream curve
        ''' </summary>
        ''' <remarks>
        ''' YB
        ''' </remarks>
        Public Property Courbe2Y As Units.Temperature

        ''' <summary>
        ''' Second point of the stream curve for Cold stream
        ''' </summary>
        ''' <remarks>
        ''' XB cold
        ''' </remarks>
        Public Property Courbe2XCold As Units.HeatLoad

#Region " CTor Defaut vide "

        ''' <summary>
        ''' Every point starts at zero kilowatts and zero degrees Celsius, so the properties are
        ''' never Nothing until Dispose clears them.
        ''' </summary>
        Public Sub New()
            Me._Courbe1X = New Units.HeatLoad(0D, Units.HeatLoad.Unit.KiloWatt)
            Me._Courbe1Y = New Units.Temperature(0D, Units.Temperature.Unit.Celsius)
            Me._Courbe2XHot = New Units.HeatLoad(0D, Units.HeatLoad.Unit.KiloWatt)
            Me._Courbe2Y = New Units.Temperature(0D, Units.Temperature.Unit.Celsius)
            Me._Courbe2XCold = New Units.HeatLoad(0D, Units.HeatLoad.Unit.KiloWatt)
        End Sub
#End Region

        ''' <summary> Creates a new instance <see cref="PinchPoint"/> with first two values (<code>Courbe1X</code> and <code>Courbe1Y</code>) set to Zero.</summary>
        ''' <param name="values"> the double values for the new instance.
        ''' <para>values[0]:= Courbe2XHot property value.</para>
        ''' <para>values[1]:= Courbe2Y property value.</para>
        ''' <para>values[2]:= Courbe2XCold property value.</para>
        ''' <para>values[3]:= Courbe1X property value.</para>
        ''' <para>values[4]:= Courbe1Y property value.</para>
        ''' </param>
        ''' <exception cref="ArgumentNullException">if values is Nothing.</exception>
        Public Sub New(ParamArray values As Decimal())
            ' An explicit Nothing array is rejected here; a call with no arguments at all goes to
            ' the parameterless constructor instead.
            If values Is Nothing Then
                Throw New ArgumentNullException("Values", "PinchPoint.New(null)")
            End If
            ' The array order is not the property order: 2XHot, 2Y, 2XCold, 1X, 1Y. For example,
            ' (10, 80, 5, 0, 120) gives 2XHot=10 kW, 2Y=80 °C, 2XCold=5 kW, 1X=0 kW, 1Y=120 °C.
            If values.Length.Equals(5) Then
                Me.Courbe2XHot = New Units.HeatLoad(values(0), Units.HeatLoad.Unit.KiloWatt)
                Me.Courbe2Y = New Units.Temperature(values(1), Units.Temperature.Unit.Celsius)
                Me.Courbe2XCold = New Units.HeatLoad(values(2), Units.HeatLoad.Unit.KiloWatt)
                Me.Courbe1X = New Units.HeatLoad(values(3), Units.HeatLoad.Unit.KiloWatt)
                Me.Courbe1Y = New Units.Temperature(values(4), Units.Temperature.Unit.Celsius)
            Else
                ' Shorter arrays fill the properties in that same order, and every value not
                ' supplied becomes zero.
                Select Case values.Length
                    Case 1
                        Me.Courbe2XHot = New Units.HeatLoad(values(0), Units.HeatLoad.Unit.KiloWatt)
                        Me.Courbe2Y = New Units.Temperature(0D, Units.Temperature.Unit.Celsius)
                        Me.Courbe2XCold = New Units.HeatLoad(0D, Units.HeatLoad.Unit.KiloWatt)
                        Me.Courbe1X = New Units.HeatLoad(0D, Units.HeatLoad.Unit.KiloWatt)
                        Me.Courbe1Y = New Units.Temperature(0D, Units.Temperature.Unit.Celsius)
                    Case 2
                        Me.Courbe2XHot = New Units.HeatLoad(values(0), Units.HeatLoad.Unit.KiloWatt)
                        Me.Courbe2Y = New Units.Temperature(values(1), Units.Temperature.Unit.Celsius)
                        Me.Courbe2XCold = New Units.HeatLoad(0D, Units.HeatLoad.Unit.KiloWatt)
                        Me.Courbe1X = New Units.HeatLoad(0D, Units.HeatLoad.Unit.KiloWatt)
                        Me.Courbe1Y = New Units.Temperature(0D, Units.Temperature.Unit.Celsius)
                    Case 3
                        Me.Courbe2XHot = New Units.HeatLoad(values(0), Units.HeatLoad.Unit.KiloWatt)
                        Me.Courbe2Y = New Units.Temperature(values(1), Units.Temperature.Unit.Celsius)
                        Me.Courbe2XCold = New Units.HeatLoad(values(2), Units.HeatLoad.Unit.KiloWatt)
                        Me.Courbe1X = New Units.HeatLoad(0D, Units.HeatLoad.Unit.KiloWatt)
                        Me.Courbe1Y = New Units.Temperature(0D, Units.Temperature.Unit.Celsius)
                    Case 4
                        Me.Courbe2XHot = New Units.HeatLoad(values(0), Units.HeatLoad.Unit.KiloWatt)
                        Me.Courbe2Y = New Units.Temperature(values(1), Units.Temperature.Unit.Celsius)
                        Me.Courbe2XCold = New Units.HeatLoad(values(2), Units.HeatLoad.Unit.KiloWatt)
                        Me.Courbe1X = New Units.HeatLoad(values(3), Units.HeatLoad.Unit.KiloWatt)
                        Me.Courbe1Y = New Units.Temperature(0D, Units.Temperature.Unit.Celsius)
                    ' Only arrays of six or more reach this case, since five is handled above;
                    ' values after the fifth are ignored.
                    Case Is > 4
                        Me.Courbe2XHot = New Units.HeatLoad(values(0), Units.HeatLoad.Unit.KiloWatt)
                        Me.Courbe2Y = New Units.Temperature(values(1), Units.Temperature.Unit.Celsius)
                        Me.Courbe2XCold = New Units.HeatLoad(values(2), Units.HeatLoad.Unit.KiloWatt)
                        Me.Courbe1X = New Units.HeatLoad(values(3), Units.HeatLoad.Unit.KiloWatt)
                        Me.Courbe1Y = New Units.Temperature(values(4), Units.Temperature.Unit.Celsius)
                    ' Reached only by an explicitly empty array, which gives an all-zero point.
                    Case Else
                        Me.Courbe1X = New Units.HeatLoad(0D, Units.HeatLoad.Unit.KiloWatt)
                        Me.Courbe1Y = New Units.Temperature(0D, Units.Temperature.Unit.Celsius)
                        Me.Courbe2XHot = New Units.HeatLoad(0D, Units.HeatLoad.Unit.KiloWatt)
                        Me.Courbe2Y = New Units.Temperature(0D, Units.Temperature.Unit.Celsius)
                        Me.Courbe2XCold = New Units.HeatLoad(0D, Units.HeatLoad.Unit.KiloWatt)
                End Select
            End If
        End Sub


#Region " CTor Copy "

        ''' <summary>
        ''' Value must not be Nothing, and none of its five properties may be Nothing. A disposed
        ''' point has all five cleared, so copying or cloning it throws NullReferenceException.
        ''' </summary>
        Public Sub New(Value As PinchPoint)

            Me.Courbe1X = CType(Value.Courbe1X.Clone, Units.HeatLoad)
            Me.Courbe1Y = CType(Value.Courbe1Y.Clone, Units.Temperature)
            Me.Courbe2XCold = CType(Value.Courbe2XCold.Clone, Units.HeatLoad)
            Me.Courbe2XHot = CType(Value.Courbe2XHot.Clone, Units.HeatLoad)
            Me.Courbe2Y = CType(Value.Courbe2Y.Clone, Units.Temperature)
        End Sub
#End Region

        ''' <summary>
        ''' Text order differs from the declaration order (1X, 1Y, 2XCold, 2XHot, 2Y). Each value
        ''' has two decimals and is left-aligned, padded to 6 or 9 characters so the columns line
        ''' up.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return String.Format("PinchPoint 1X={0,-6}, 1Y={1,-9}, 2XCold={2,-9}, 2XHot={3,-9}, 2Y={4,-6}",
                                 Units.UnitUtil.FormatNumber(Courbe1X, 2, Nothing),
                                 Units.UnitUtil.FormatNumber(Courbe1Y, 2, Nothing),
                                 Units.UnitUtil.FormatNumber(Courbe2XCold, 2, Nothing),
                                 Units.UnitUtil.FormatNumber(Courbe2XHot, 2, Nothing),
                                 Units.UnitUtil.FormatNumber(Courbe2Y, 2, Nothing))
        End Function

#Region " Implements ICloneable "

        ''' <summary>
        ''' The copy constructor passes each member through its own Clone instead of assigning the
        ''' source's reference.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return New PinchPoint(Me)
        End Function
#End Region

#Region "Implements IDisposable "
        ' To detect redundant calls
        Private disposedValue As Boolean

        ' IDisposable        
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' The flag makes a second Dispose call do nothing.
            If Not Me.disposedValue Then
                If disposing Then
                    ' The setters are public, so any member may already be Nothing; each one is
                    ' checked before Dispose is called on it.
                    If (Not Me._Courbe1X Is Nothing) Then
                        Me._Courbe1X.Dispose()
                    End If
                    If (Not Me._Courbe1Y Is Nothing) Then
                        Me._Courbe1Y.Dispose()
                    End If
                    If (Not Me._Courbe2XHot Is Nothing) Then
                        Me._Courbe2XHot.Dispose()
                    End If
                    If (Not Me._Courbe2Y Is Nothing) Then
                        Me._Courbe2Y.Dispose()
                    End If
                    If (Not Me._Courbe2XCold Is Nothing) Then
                        Me._Courbe2XCold.Dispose()
                    End If
                End If

                ' References are dropped on both the disposing and the non-disposing paths. After
                ' this the properties return Nothing.
                Me._Courbe1X = Nothing
                Me._Courbe1Y = Nothing
                Me._Courbe2XHot = Nothing
                Me._Courbe2Y = Nothing
                Me._Courbe2XCold = Nothing
            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            ' Dispose(disposing) is Overridable, so derived classes put their cleanup there rather
            ' than here.
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class
End Namespace
