' Link part for a heat exchanger, tagged with Category ExchangerLink; the parameterless
' constructor supplies a new Exchanger as its data.
Option Explicit On
Option Strict On
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports Northwoods.GoXam
Imports Northwoods.GoXam.Layout
Imports Northwoods.GoXam.Media
Imports Northwoods.GoXam.Model
Imports Northwoods.GoXam.Shapes
Imports System
Imports System.Windows
Imports System.ComponentModel

Namespace HeatExchange.PinchII.GoXam
    Public Class ExchangerLink
        Inherits Link

#Region "construtor"

        Public Sub New()
            MyBase.New(New Exchanger)

            MyBase.Category = "ExchangerLink"
        End Sub

        Public Sub New(ByVal data As Exchanger)
            MyBase.New(data)

            MyBase.Category = "ExchangerLink"
        End Sub


        Protected Sub New(ByVal copy As ExchangerLink)
            MyBase.New(copy)
        End Sub

#End Region

#Region "methods"


        ''' <summary>
        ''' Clone goes through the protected copy constructor, which sets no Category of its own,
        ''' and returns an ExchangerLink.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New ExchangerLink(Me)
        End Function

#End Region

    End Class

End Namespace
