' Wraps a process Stream as a GoXam diagram link: the public constructors pass a Stream to the
' base Link as its data and set the "StreamLink" category, while Clone goes through the protected
' copy constructor.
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
    Public Class StreamLink
        Inherits Link

#Region "construtor"

        Public Sub New()

            ' Starts with a new Stream. CustomLayoutManager.GetGroupLinks needs a Stream as the
            ' link data.
            MyBase.New(New Model.Stream)
            MyBase.Category = "StreamLink"
        End Sub

        Public Sub New(ByVal data As Model.Stream)
            MyBase.New(data)
            ' The category selects the stream link template.
            MyBase.Category = "StreamLink"

        End Sub


        ''' <summary>
        ''' Used by Clone, and it does not set Category itself.
        ''' </summary>
        Protected Sub New(ByVal copy As StreamLink)
            MyBase.New(copy)
        End Sub

#End Region

#Region "methods"


        ''' <summary>
        ''' Overridden so a cloned link is a StreamLink rather than a plain Link.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New StreamLink(Me)
        End Function

#End Region

    End Class

End Namespace
