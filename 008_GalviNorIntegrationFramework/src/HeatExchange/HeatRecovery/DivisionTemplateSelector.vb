' Chooses a WPF data template for each displayed item: items that are MixedExchanger instances get
' MixedTemplate, and anything else gets DefaultTemplate, whether or not it is an AHRExchanger.
' Both templates are plain fields set through the properties below.
Imports System.Windows
Imports System.Windows.Controls
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger

Namespace HeatExchange.HeatRecovery
Public Class DivisionTemplateSelector
    Inherits DataTemplateSelector

    Private mobjMixedTemplate As DataTemplate
    Private mobjDefaultTemplate As DataTemplate

    Public Sub New()
        MyBase.New()
    End Sub
    Public Property MixedTemplate As DataTemplate
        Get
            Return mobjMixedTemplate
        End Get
        Set(value As DataTemplate)
            mobjMixedTemplate = value
        End Set
    End Property
    Public Property DefaultTemplate As DataTemplate
        Get
            Return mobjDefaultTemplate
        End Get
        Set(value As DataTemplate)
            mobjDefaultTemplate = value
        End Set
    End Property

    ''' <summary>
    ''' If the chosen template property was never set, Nothing is returned for that item.
    ''' </summary>
    Public Overrides Function SelectTemplate(ByVal item As Object, ByVal container As DependencyObject) As System.Windows.DataTemplate

        ' Only the MixedExchanger test decides the result, since both other branches return the
        ' same default.
        If TypeOf item Is AHRExchanger Then
            Dim exh As AHRExchanger = item

            If TypeOf exh Is MixedExchanger Then
                Return mobjMixedTemplate
            Else

                Return mobjDefaultTemplate
            End If
        Else
            Return mobjDefaultTemplate
        End If

    End Function
End Class
End Namespace
