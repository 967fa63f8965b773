' Decides whether an energy check box is shown, from a multi-binding of up to six values: index 1
' holds the EnergyUnknowns, indexes 2 to 4 hold Boolean flags and index 5 a reference temperature
' unit; index 0 is not read. Every hiding condition is tested before the flag logic. Only then
' does CurrentProperty decide: its box shows if its flag is on, or if no flag is on at all, so
' once one unknown is chosen the other boxes hide.
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.BaseFramework
Imports System.Globalization
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.EnergyEditor
<System.Xml.Serialization.XmlType(TypeName:="CheckBoxVisibilityConverterEnergyEditor")> _
Public Class CheckBoxVisibilityConverter
    Implements IMultiValueConverter

    ''' <summary>
    ''' Flag this converter instance tests with IsOn in Convert.
    ''' </summary>
    Public Property CurrentProperty As EnergyUnknowns.UnknownFlags

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        Dim displayCheckBoxes As Boolean = False
        Dim energyUnknowns As EnergyUnknowns = Nothing
        Dim eup As Boolean = False
        Dim ehp As Boolean = False
        Dim referenceTemperatureUnit As IUnit = Nothing

        If values Is Nothing Then Return Visibility.Visible
        ' A null array shows the box, but fewer than three values hide it.
        If (values.Count < 3) Then Return Visibility.Hidden
        energyUnknowns = TryCast(values(1), EnergyUnknowns)

        If TypeOf values(2) Is Boolean Then
            Dim hasInconsistentSubUnit As Boolean = CBool(values(2))
            displayCheckBoxes = hasInconsistentSubUnit
        End If

        If values.Count >= 4 Then
            If TypeOf values(3) Is Boolean Then
                eup = CBool(values(3))
            End If
        End If

        If values.Count >= 5 Then
            If TypeOf values(4) Is Boolean Then
                ehp = CBool(values(4))
            End If
        End If

        If (values.Count >= 6) Then
            referenceTemperatureUnit = TryCast(values(5), IUnit)
        End If

        If energyUnknowns Is Nothing Then Return Visibility.Hidden
        ' A true value in values(2) or values(3) hides the box whatever the flags are.
        If displayCheckBoxes = True Then Return Visibility.Hidden
        If eup = True Then Return Visibility.Hidden
        ' values(4) alone hides the box only when no unit came in values(5); with a unit, the flag
        ' logic still runs.
        If ehp = True Then
            If referenceTemperatureUnit Is Nothing Then Return Visibility.Hidden
        End If

        If energyUnknowns.IsOn(CurrentProperty) Then
            Return Visibility.Visible
        Else

            ' Example: flags A and B, with A on. A's converter returns Visible, and B's converter
            ' sees one flag on and returns Hidden. With neither on, both show.
            If energyUnknowns.CountFlagsOn() >= 1 Then
                Return Visibility.Hidden
            Else
                Return Visibility.Visible
            End If
        End If
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        ' One-way only: nothing is written back to the sources.
        Return Nothing
    End Function
End Class


End Namespace
