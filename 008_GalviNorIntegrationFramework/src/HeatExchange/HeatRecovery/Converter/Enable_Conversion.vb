' Provides one-way WPF value converters that turn a bound stream or exchanger object into Boolean
' enabled or read-only flags, or into a Visibility, for the heat recovery screens. Each converter
' decides from the runtime type of the bound value alone, and for exchangers also from the
' equipment attached to it. None of them keeps state, so every Convert call is independent of
' earlier bindings.
Imports System.Globalization
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding.Converter
Imports System.Windows
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream.FurnaceStreams
Namespace HeatExchange.HeatRecovery.Converter

'Return define if WPF textbox should be Enabled or Disabled
Public Class HotUtilityEnabledStatusConverter
    Inherits AOneWayConverter
	Public Sub New()
	End Sub

    ''' <summary>
    ''' Returns True only for a HeatRecoveryStream whose ContainHotUtilityExchanger is set. Any
    ''' other type, including Nothing, gives False, so the textbox stays disabled until such a
    ''' stream is bound.
    ''' </summary>
    Public Overloads Overrides Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object
        If Not (TypeOf value Is HeatRecoveryStream) Then
            Return False
        Else
            Dim Stream As HeatRecoveryStream = value
            If Stream.ContainHotUtilityExchanger Then
                Return True
            Else
                Return False
            End If
        End If
    End Function
End Class
'Return define if the hot utility data in the GUI should be show or not
Public Class HotUtilityVisibilityConverter
    Inherits AOneWayConverter
	Public Sub New()
	End Sub
    
    ''' <summary>
    ''' Only a FurnaceLoopElement shows the hot utility block. Nothing and every other type give
    ''' Collapsed, so the block takes no layout space.
    ''' </summary>
    Public Overloads Overrides Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object
        If TypeOf value Is FurnaceLoopElement Then
            Return Visibility.Visible
        End If
        Return Visibility.Collapsed
    End Function
End Class
'Determine if the tin box is readonly
Public Class IsTinReadOnlyConverter
    Inherits AOneWayConverter
	Public Sub New()
	End Sub
   

    ''' <summary>
    ''' Read-only (True) only for a FurnaceLoopElement. Nothing and any other type fall through to
    ''' False and leave the box editable.
    ''' </summary>
    Public Overloads Overrides Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object
        If value Is Nothing Then
            Return False
        Else
            If TypeOf value Is FurnaceLoopElement Then
                Return True
            End If
        End If
        Return False
    End Function
End Class
    Public Class IsDivisionTinEnabledConverter
        Inherits AOneWayConverter
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Unlike the read-only converter, the default here is True. Nothing gives False, and any
        ''' non-null value is enabled unless it is a BoilerEquipmentExchanger whose Equipment is an
        ''' IEconomizer of type DirectContact. Example: an exchanger wrapping a DirectContact
        ''' economizer returns False, while one with any other economizer type falls through to
        ''' True.
        ''' </summary>
        Public Overloads Overrides Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object
            If value Is Nothing Then
                Return False
            Else
                If TypeOf value Is FurnaceLoopElement Then
                    Return True
                End If
                'Allow indirect contact economizer to select Tin or Tout with external loop
                If TypeOf value Is BoilerEquipmentExchanger Then
                    Dim Exchanger As BoilerEquipmentExchanger = value
                    ' The TypeOf test guards the interface cast on the next line. Equipment that
                    ' is not an economizer skips straight to the final True.
                    If TypeOf Exchanger.Equipment Is IEconomizer Then
                        Dim EconomizerExchanger As IEconomizer = Exchanger.Equipment
                        If EconomizerExchanger.EconomizerType = enumEconomizerType.DirectContact Then
                            Dim DirectEconomizerExchanger As IDirectEconomizer = EconomizerExchanger
                            Return False
                        End If
                    End If
                End If
            End If
            Return True
        End Function
    End Class
End Namespace
