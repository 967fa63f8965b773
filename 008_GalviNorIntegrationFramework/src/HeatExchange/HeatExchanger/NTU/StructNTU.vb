Imports GalviNor.Units

Namespace HeatExchange.HeatExchanger.NTU
    ''' <summary>
    ''' Structure NTU
    ''' </summary>
    ''' <remarks></remarks>
    <CLSCompliant(True)>
    Public Structure StructNTU
        Implements IEquatable(Of StructNTU)
        ''' <summary>
        ''' Equipment temperature at outlet stream
        ''' </summary>
        ''' <remarks></remarks>
        Public EquipmentTout As Temperature

        ''' <summary>
        ''' Stream temperature at outlet stream
        ''' </summary>
        ''' <remarks></remarks>
        Public StreamTout As Temperature

        ''' <summary>
        ''' Stream temperature at inlet stream
        ''' </summary>
        ''' <remarks></remarks>
        Public StreamTin As Temperature

        Sub New(EquipmentTout As Temperature, StreamTout As Temperature, StreamTin As Temperature)
            Me.EquipmentTout = EquipmentTout
            Me.StreamTout = StreamTout
            Me.StreamTin = StreamTin
        End Sub

        ''' <summary>
        ''' Compare equal or not
        ''' </summary>
        ''' <param name="other"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function Equals(other As StructNTU) As Boolean Implements IEquatable(Of StructNTU).Equals
            ' Equality requires all three temperatures to match through Temperature.Equals. It
            ' stops at the first field that differs, so the order of the checks does not change
            ' the result.
            If Not EquipmentTout.Equals(other.EquipmentTout) Then
                Return False
            ElseIf Not StreamTout.Equals(other.StreamTout) Then
                Return False
            ElseIf Not StreamTin.Equals(other.StreamTin) Then
                Return False
            End If
            Return True
        End Function
    End Structure
End Namespace
