' Binds one flag of an ExchangerEditorUknowns object to a boolean, in both directions, through
' WPF's IValueConverter. TargetPropertyName picks which flag value is tested or changed: ColdTin
' 2, ColdTout 4, HotTin 8, HotTout 16, Duty 32 and Area 64. Convert stores the object it last
' received, and ConvertBack edits that same instance and returns it. ConvertBack therefore acts on
' the bound object only after Convert has run at least once.
Imports System.Globalization
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.ExchangerEditor


    <System.Xml.Serialization.XmlType("UnknownConverterExchangerEditor")>
    Public Class UnknownConverter
        Implements IValueConverter


        ''' <summary>
        ''' Shared state between Convert and ConvertBack, so one converter instance serves only one
        ''' binding.
        ''' </summary>
        Private previousUnknown As ExchangerEditorUknowns = Nothing
        Private Const PROPERTY_HOT_TIN As String = "HotTin"
        Private Const PROPERTY_HOT_TOUT As String = "HotTout"
        Private Const PROPERTY_COLD_TIN As String = "ColdTin"
        Private Const PROPERTY_COLD_TOUT As String = "ColdTout"
        Private Const PROPERTY_AREA As String = "Area"
        Private Const PROPERTY_DUTY As String = "Duty"


        ''' <summary>
        ''' Must match one of the six names below. Any other name makes Convert return False and
        ''' leaves ConvertBack's result unchanged.
        ''' </summary>
        Public Property TargetPropertyName As String


        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            Dim evUnknown As ExchangerEditorUknowns = TryCast(value, ExchangerEditorUknowns)
            If (evUnknown Is Nothing) Then
                ' A null or foreign value yields False and leaves the cached object as it was.
                Return False
            End If
            previousUnknown = evUnknown

            ' For example, with TargetPropertyName "Duty" the result is IsOn(32).
            Select Case TargetPropertyName
                Case PROPERTY_HOT_TIN
                    Return evUnknown.IsOn(8)
                Case PROPERTY_HOT_TOUT
                    Return evUnknown.IsOn(16)
                Case PROPERTY_COLD_TIN
                    Return evUnknown.IsOn(2)
                Case PROPERTY_COLD_TOUT
                    Return evUnknown.IsOn(4)
                Case PROPERTY_DUTY
                    Return evUnknown.IsOn(32)
                Case PROPERTY_AREA
                    Return evUnknown.IsOn(64)
                Case Else
            End Select

            Return False
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' A null value converts to False here, so the selected flag is cleared.
            Dim bValue As Boolean = value
            If (previousUnknown Is Nothing) Then
                ' If Convert has never cached an object, a fresh one is built, and only the single
                ' flag set below reflects the input.
                previousUnknown = New ExchangerEditorUknowns
            End If
            If (bValue) Then
                Select Case TargetPropertyName
                    Case PROPERTY_HOT_TIN
                        previousUnknown.SetOn(8)
                    Case PROPERTY_HOT_TOUT
                        previousUnknown.SetOn(16)
                    Case PROPERTY_COLD_TIN
                        previousUnknown.SetOn(2)
                    Case PROPERTY_COLD_TOUT
                        previousUnknown.SetOn(4)
                    Case PROPERTY_DUTY
                        previousUnknown.SetOn(32)
                    Case PROPERTY_AREA
                        previousUnknown.SetOn(64)
                    Case Else
                End Select

            Else
                Select Case TargetPropertyName
                    Case PROPERTY_HOT_TIN
                        previousUnknown.SetOff(8)
                    Case PROPERTY_HOT_TOUT
                        previousUnknown.SetOff(16)
                    Case PROPERTY_COLD_TIN
                        previousUnknown.SetOff(2)
                    Case PROPERTY_COLD_TOUT
                        previousUnknown.SetOff(4)
                    Case PROPERTY_DUTY
                        previousUnknown.SetOff(32)
                    Case PROPERTY_AREA
                        previousUnknown.SetOff(64)
                    Case Else
                End Select

            End If
            ' Returns the cached instance, which keeps every flag it already held.
            Return previousUnknown

        End Function


    End Class
End Namespace
