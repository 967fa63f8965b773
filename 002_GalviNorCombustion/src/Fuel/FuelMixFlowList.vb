' Keeps a list of fuel flows and blends their compositions into one FuelProperties, weighting each
' element by its flow's share of the total flow. The blend is rebuilt on each call to this type's
' Add and again on each read of FuelProperties. Changes made through other List members, or to the
' flows themselves, therefore still appear on the next read. Name lookups use case-sensitive
' String.Equals and act on the first match in list order.
Namespace Fuel
    ''' <summary>
    ''' A flow of a mix is added to various other similar mixes (other flows)
    ''' </summary>
    <Serializable()> Public Class FuelMixFlowList : Inherits Collections.Generic.List(Of FuelMixFlowProperties) : Implements ICloneable
        ''' <summary>
        ''' Blended composition of all flows, rebuilt from the current flows on every read.
        ''' </summary>
        Public ReadOnly Property FuelProperties() As FuelProperties
            Get
                ' Rebuilding here picks up Insert, Remove, AddRange or edited items, none of which
                ' pass through the Add overload.
                CalculateFuelProperties()
                Return _FuelProperties
            End Get
        End Property
        ''' <summary>
        ''' Holds the last computed blend, replaced whole by each recalculation.
        ''' </summary>
        Private _FuelProperties As GalviNor.Combustion.Fuel.FuelProperties
        Public Sub New()
            _FuelProperties = New FuelProperties
        End Sub
        Private Sub New(ByVal value As FuelMixFlowList)
            Me.New()
            If value Is Nothing = False Then
                For Each item As FuelMixFlowProperties In value
                    ' Each source flow is cloned and added through the overload, so the blend is
                    ' rebuilt once per item.
                    Me.Add(item.Clone)
                Next
            End If
        End Sub
        ''' <summary>
        ''' Overload Add to calculate Fuelproperties
        ''' </summary>
        Public Overloads Sub Add(ByVal mix As FuelMixFlowProperties)
            ' This overload runs only when called through a FuelMixFlowList reference; a call
            ' through a List(Of FuelMixFlowProperties) reference reaches the base Add instead.
            MyBase.Add(mix)
            CalculateFuelProperties()
        End Sub
        Public Overrides Function GetHashCode() As Integer
            Const Hashcodeadd As Integer = 23
            Dim l As Integer = 0
            For Each mix As FuelMixFlowProperties In Me
                ' XOR ignores order, so the same flows in any order hash alike, and two equal
                ' hashes cancel: flows hashing 5 and 5 give 0 Xor 23 = 23, the same as an empty
                ' list.
                l = l Xor mix.GetHashCode()
            Next
            Return l Xor Hashcodeadd
        End Function
        Public Function Contains(ByVal name As String) As Boolean
            For Each item As FuelMixFlowProperties In Me
                If item.Fuel.Name.Equals(name) Then
                    Return True
                End If
            Next
            Return False
        End Function
        Public Function Find(ByVal name As String) As FuelMixFlowProperties
            For Each item As FuelMixFlowProperties In Me
                If item.Fuel.Name.Equals(name) Then
                    Return item
                End If
            Next
            Return Nothing
        End Function
        Public Function IndexOf(ByVal name As String) As Integer
            For i As Integer = 0 To Me.Count - 1
                If Me.Item(i).Fuel.Name.Equals(name) Then
                    Return i
                End If
            Next
            ' Returns -1 when no fuel has that name, as List.IndexOf does.
            Return -1
        End Function
        Public Function CalculateTotalFlow() As Decimal
            Dim flow As Decimal = 0D
            For Each item As FuelMixFlowProperties In Me
                flow += item.FlowKps
            Next
            Return flow
        End Function
        Private Sub CalculateFuelProperties()
            ' Starting from reset values means an empty list yields the reset composition.
            Dim mixprop As GalviNor.Combustion.Fuel.FuelProperties = GalviNor.Combustion.Fuel.FuelProperties.Reset()
            Dim fprop As FuelProperties
            Dim totalflowkps As Decimal = CalculateTotalFlow()
            ' Guards the division; with no flows, or flows summing to zero or less, the blend
            ' stays at the reset values.
            If totalflowkps > 0D Then
                For Each mixitem As FuelMixFlowProperties In Me
                    fprop = mixitem.Fuel.Properties
                    ' Each element is a flow-weighted average: flows 3 and 1 with hydrogen 0.08
                    ' and 0.04 give 0.08*3/4 + 0.04*1/4 = 0.07.
                    mixprop.Hydrogen += fprop.Hydrogen * mixitem.FlowKps / totalflowkps
                    mixprop.Nitrogen += fprop.Nitrogen * mixitem.FlowKps / totalflowkps
                    mixprop.Oxygen += fprop.Oxygen * mixitem.FlowKps / totalflowkps
                    mixprop.Sulphur += fprop.Sulphur * mixitem.FlowKps / totalflowkps
                    mixprop.Water += fprop.Water * mixitem.FlowKps / totalflowkps
                    mixprop.Ash += fprop.Ash * mixitem.FlowKps / totalflowkps
                    mixprop.Carbon += fprop.Carbon * mixitem.FlowKps / totalflowkps
                Next
            End If
            Me._FuelProperties = mixprop
        End Sub
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Return New FuelMixFlowList(Me)
        End Function
    End Class
End Namespace
