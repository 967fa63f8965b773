' WPF converters for an energy editor view: one turns a Boolean into a red or blue brush, one
' shows notice text when an EnergyUnknowns has no flags set, and one maps its Tout or Duty flag to
' a checked state and back. UnknownConverter keeps the last EnergyUnknowns passed to Convert, so
' ConvertBack changes one flag on that same object and returns it. If Convert has not run first,
' ConvertBack creates a new object.
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports EnergyUnknownsFlag = GalviNor.Integration.Framework.HeatExchange.PinchII.Model.EnergyUnknowns.UnknownFlags

Namespace HeatExchange.PinchII.EnergyEditor

    ''' <summary>
    ''' True gives Red; False, or Nothing (which CBool turns into False), gives Blue.
    ''' </summary>
    Public Class ArrowColorConverter
        Implements IValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

            If CBool(value) Then
                Return Media.Brushes.Red
            Else
                Return Media.Brushes.Blue
            End If

        End Function

        ''' <summary>
        ''' One-way only: edits in the target never reach the source.
        ''' </summary>
        Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Return Nothing
        End Function

    End Class

    <Xml.Serialization.XmlType(TypeName:="NoticeTextVisibilityConverterEnergyEditor")>
    Public Class NoticeTextVisibilityConverter
        Implements IMultiValueConverter

        ''' <summary>
        ''' Values that are not EnergyUnknowns are skipped, and if several are present the last one
        ''' wins.
        ''' </summary>
        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert

            Dim unknowns As EnergyUnknowns = Nothing

            For Each value As Object In values
                If TypeOf value Is EnergyUnknowns Then
                    unknowns = CType(value, EnergyUnknowns)
                End If
            Next

            ' With no EnergyUnknowns among the bindings, the text stays hidden.
            If unknowns Is Nothing Then
                Return Visibility.Hidden
            End If

            ' Visible only when no flag is set; for example, Tout alone gives a count of 1, so the
            ' text is hidden.
            If unknowns.CountFlagsOn < 1 Then
                Return Visibility.Visible
            Else
                Return Visibility.Hidden
            End If

        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Return Nothing
        End Function

    End Class

    <Xml.Serialization.XmlType(TypeName:="UnknownConverterEnergyEditor")>
    Public Class UnknownConverter
        Implements IValueConverter

        Public Sub New()
            Me.previousUnknown = Nothing
        End Sub

        ''' <summary>
        ''' Shared by Convert and ConvertBack, so each binding needs its own converter instance.
        ''' </summary>
        Private previousUnknown As EnergyUnknowns

        Private Const PROPERTY_TOUT As String = "Tout"
        Private Const PROPERTY_DUTY As String = "Duty"

        ''' <summary>
        ''' Only "Tout" or "Duty" has an effect: any other name makes Convert return False and
        ''' ConvertBack change nothing.
        ''' </summary>
        Public Property TargetPropertyName As String

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert

            Dim unknown As EnergyUnknowns = TryCast(value, EnergyUnknowns)

            ' Non-EnergyUnknowns input reads as unchecked and keeps the stored object.
            If unknown Is Nothing Then
                Return False
            End If

            Me.previousUnknown = unknown

            Select Case TargetPropertyName
                Case PROPERTY_TOUT
                    Return unknown.IsOn(EnergyUnknownsFlag.Tout)
                Case PROPERTY_DUTY
                    Return unknown.IsOn(EnergyUnknownsFlag.Duty)
                Case Else
                    Return False
            End Select

        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack

            ' A Nothing value becomes False, which clears the flag.
            Dim isChecked As Boolean = CBool(value)

            If previousUnknown Is Nothing Then
                previousUnknown = New EnergyUnknowns()
            End If

            If isChecked Then
                Select Case TargetPropertyName
                    Case PROPERTY_TOUT
                        previousUnknown.SetOn(EnergyUnknownsFlag.Tout)
                    Case PROPERTY_DUTY
                        previousUnknown.SetOn(EnergyUnknownsFlag.Duty)
                End Select
            Else
                Select Case TargetPropertyName
                    Case PROPERTY_TOUT
                        previousUnknown.SetOff(EnergyUnknownsFlag.Tout)
                    Case PROPERTY_DUTY
                        previousUnknown.SetOff(EnergyUnknownsFlag.Duty)
                End Select
            End If

            ' Returns the same object that was changed; for example, if Tout was on and Duty is
            ' checked, the object now has both flags on.
            Return previousUnknown

        End Function

    End Class

End Namespace
