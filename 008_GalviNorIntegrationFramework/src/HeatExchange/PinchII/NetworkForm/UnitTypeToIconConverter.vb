' Holds the WPF converters used by the network form. One picks an icon brush for a unit or a
' pending addition. Two show lock/unlock buttons or a retrofit message depending on the network's
' type. One hides the economic tab for networks in thermodynamic optimization mode. One enables a
' fixed-temperature field only when the unit type has that hot or cold side. All of them are
' one-way: ConvertBack either throws or returns a value that carries no data.
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports System.Windows.Controls
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.ViewModel.Base
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
Public Class UnitTypeToIconConverter
    Implements System.Windows.Data.IMultiValueConverter

    ''' <summary>
    ''' Resource keys looked up with TryFindResource from the host control passed in the binding
    ''' values, so matching VisualBrush resources must be reachable from that control.
    ''' </summary>
    Private Const ICON_PROCESS_EXCHANGER As String = "ProcessExchangerIcon"
    Private Const ICON_HEATER As String = "HeaterIcon"
    Private Const ICON_COOLER As String = "CoolerIcon"
    Private Const ICON_SPLIT As String = "SplitIcon"
    Private Const ICON_ENERGY_GAIN As String = "EnergyGainIcon"
    Private Const ICON_ENERGY_LOSS As String = "EnergyLossIcon"
    Private Const ICON_ENVIRONMENT As String = "EnvironmentIcon"

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
        ' Defaults: with no UnitType among the values, a host control with no addition type gets
        ' the process exchanger icon.
        Dim hostControl As UserControl = Nothing
        Dim currentAdditionType As AdditionType = AdditionType.None
        Dim currentUnitType As UnitType = UnitType.ProcessExchanger

        ' Values are matched by runtime type, so their order does not matter. If two values share
        ' a type, the later one wins.
        For Each o As Object In values
            If TypeOf o Is UserControl Then
                hostControl = CType(o, UserControl)
            ElseIf TypeOf o Is AdditionType Then
                currentAdditionType = CType(o, AdditionType)
            ElseIf TypeOf o Is UnitType Then
                currentUnitType = CType(o, UnitType)
            End If
        Next

        ' Without a host control there is nowhere to look up resources, so Nothing is returned
        ' instead of a rectangle.
        If hostControl Is Nothing Then
            Return Nothing
        End If

        Dim vBrush As VisualBrush = Nothing
        Dim iconRectangle As New Rectangle()

        ' A pending addition type takes precedence over the unit type. For example,
        ' AdditionType.Heater with UnitType.Cooler gives the heater icon.
        If currentAdditionType <> AdditionType.None
            ' Split is reachable only as an addition and Environment only as a unit type. Any
            ' value without a case leaves vBrush as Nothing.
            Select Case currentAdditionType
                Case AdditionType.ProcessExchanger
                    ' TryCast yields Nothing when the key is missing or the resource is not a
                    ' VisualBrush.
                    vBrush = TryCast(hostControl.TryFindResource(ICON_PROCESS_EXCHANGER), VisualBrush)
                Case AdditionType.Heater
                    vBrush = TryCast(hostControl.TryFindResource(ICON_HEATER), VisualBrush)
                Case AdditionType.Cooler
                    vBrush = TryCast(hostControl.TryFindResource(ICON_COOLER), VisualBrush)
                Case AdditionType.Split
                    vBrush = TryCast(hostControl.TryFindResource(ICON_SPLIT), VisualBrush)
                Case AdditionType.EnergyGain
                    vBrush = TryCast(hostControl.TryFindResource(ICON_ENERGY_GAIN), VisualBrush)
                Case AdditionType.EnergyLoss
                    vBrush = TryCast(hostControl.TryFindResource(ICON_ENERGY_LOSS), VisualBrush)
            End Select
        Else
            If currentUnitType <> UnitType.Undefined
                Select Case currentUnitType
                    Case UnitType.ProcessExchanger
                        vBrush = TryCast(hostControl.TryFindResource(ICON_PROCESS_EXCHANGER), VisualBrush)
                    Case UnitType.Heater
                        vBrush = TryCast(hostControl.TryFindResource(ICON_HEATER), VisualBrush)
                    Case UnitType.Cooler
                        vBrush = TryCast(hostControl.TryFindResource(ICON_COOLER), VisualBrush)
                    Case UnitType.EnergyGain
                        vBrush = TryCast(hostControl.TryFindResource(ICON_ENERGY_GAIN), VisualBrush)
                    Case UnitType.EnergyLoss
                        vBrush = TryCast(hostControl.TryFindResource(ICON_ENERGY_LOSS), VisualBrush)
                    Case UnitType.Environment
                        vBrush = TryCast(hostControl.TryFindResource(ICON_ENVIRONMENT), VisualBrush)
                End Select
            End If
        End If

        ' A new rectangle is returned on every call. When no brush was found it is unfilled.
        iconRectangle.Fill = vBrush
        Return iconRectangle
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function
End Class

''' <summary>
''' Shows its target only when the bound value is an ADesignNetwork, including any derived type;
''' every other value, including Nothing, collapses it.
''' </summary>
Public Class LockUnlockButtonVisibilityConverter
    Implements System.Windows.Data.IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        If TypeOf value Is ADesignNetwork
            Return Windows.Visibility.Visible
        Else
            Return Windows.Visibility.Collapsed
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        ' UnsetValue tells the binding engine that no value is produced.
        Return Windows.DependencyProperty.UnsetValue
    End Function
End Class

''' <summary>
''' Shows its target only for a RetrofitNetwork or a derived type; anything else collapses it.
''' </summary>
Public Class RetrofitMessageVisibilityConverter
    Implements System.Windows.Data.IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        If TypeOf value Is RetrofitNetwork
            Return Windows.Visibility.Visible
        End If
        Return Windows.Visibility.Collapsed
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Return Windows.DependencyProperty.UnsetValue
    End Function
End Class

Public Class EconomicTabVisibilityConverter
    Implements System.Windows.Data.IMultiValueConverter

    ''' <summary>
    ''' Only the last OriginalNetwork among the values is used. The other values serve only to make
    ''' the binding re-evaluate.
    ''' </summary>
    Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
        Dim network As OriginalNetwork = Nothing

        For Each value As Object In values
            If TypeOf value Is OriginalNetwork
                network = CType(value, OriginalNetwork)
            End If
        Next

        'Collapse the Economic as WACC and discount rate do not calculate the energy cost
        If network Is Nothing
            Return System.Windows.Visibility.Collapsed
        ElseIf network.OptimizationMode = OptimizationMode.enumOptimizationMode.Thermodynamic
            ' Thermodynamic mode hides the tab. Every other mode with a network present shows it.
            Return System.Windows.Visibility.Collapsed
        Else
            Return System.Windows.Visibility.Visible
        End If
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        Return CType(Windows.DependencyProperty.UnsetValue, Object())
    End Function
End Class

Public Class FixTemperatureIsEnabledConverter
    Implements System.Windows.Data.IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        ' Anything that is not a UnitType, including Nothing, leaves the field disabled.
        If Not TypeOf value Is UnitType Then
            Return False
        End If

        Dim currentUnitType As UnitType = CType(value, UnitType)
        ' The converter parameter names the temperature field. It is lower-cased, so "HotTin" and
        ' "hottin" match alike.
        Dim side As String = CType(parameter, String)

        ' Hot-side fields are enabled for ProcessExchanger, Cooler and EnergyLoss, and cold-side
        ' fields for ProcessExchanger, Heater and EnergyGain. For example, parameter "ColdTout"
        ' with Cooler reaches the cold branch, finds no match and returns False.
        Select Case side.ToLower
            Case "hottin", "hottout"
                Select Case currentUnitType
                    Case UnitType.ProcessExchanger, UnitType.Cooler, UnitType.EnergyLoss
                        Return True
                    Case Else
                        Return False
                End Select
            Case "coldtin", "coldtout"
                Select Case currentUnitType
                    Case UnitType.ProcessExchanger, UnitType.Heater, UnitType.EnergyGain
                        Return True
                    Case Else
                        Return False
                End Select
        End Select

        ' Reached only when the parameter names neither a hot nor a cold field.
        Return False
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Return Windows.DependencyProperty.UnsetValue
    End Function
End Class
End Namespace
