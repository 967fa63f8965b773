' Link-label node that keeps its SubGraphKey and its UtilityExchangerConnector data's
' StreamGroupId equal in both directions. Updating data properties copies the node's key into the
' data, and updating node properties copies the data's group id onto the node. A shared
' _IsUpdating flag makes either method return early while the other is mid-update.
Option Explicit On
Option Strict On
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports Northwoods.GoXam
Imports Northwoods.GoXam.Model
Imports System


Namespace HeatExchange.PinchII.GoXam
    Public Class UtilityExchangerNode
        Inherits Node


#Region "Constructors"

#Region "Public"

        ''' <summary>
        ''' Both constructors are Protected, so only derived types create these nodes; the data
        ''' constructor marks the node as a link label, which CustomLayoutManager.CanLayoutPart
        ''' keeps out of layout once it is attached to a link.
        ''' </summary>
        Protected Sub New(ByVal data As UtilityExchangerConnector)
            MyBase.New(data)
            MyBase.IsLinkLabel = True
        End Sub


        Protected Sub New(ByVal copy As UtilityExchangerNode)
            MyBase.New(copy)
        End Sub

#End Region

#End Region

#Region "Member Variables"

#End Region

#Region "Properties"

#End Region

#Region "Methods"

#Region "Protected"

        Private _IsUpdating As Boolean = False
        Protected Overrides Sub UpdateDataProperties()
            MyBase.UpdateDataProperties()

            Dim dataC As UtilityExchangerConnector = TryCast(Me.Data, UtilityExchangerConnector)

            If (dataC Is Nothing) Then
                Return
            End If
            If (_IsUpdating) Then
                Return
            End If
            _IsUpdating = True
            If (dataC.StreamGroupId <> Me.SubGraphKey) Then

                dataC.StreamGroupId = Me.SubGraphKey

            End If

            _IsUpdating = False
        End Sub


        Protected Overrides Sub UpdateNodeProperties()
            MyBase.UpdateNodeProperties()

            Dim data As UtilityExchangerConnector = TryCast(Me.Data, UtilityExchangerConnector)

            If (data Is Nothing) Then
                Return
            End If
            If (_IsUpdating) Then
                Return
            End If

            _IsUpdating = True

            If data.StreamGroupId <> Me.SubGraphKey Then

                Me.SubGraphKey = data.StreamGroupId

            End If

            _IsUpdating = False
        End Sub
#End Region

#End Region

    End Class

End Namespace
