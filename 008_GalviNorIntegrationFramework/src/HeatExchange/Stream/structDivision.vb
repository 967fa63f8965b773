' Carries one division's name, maximum and outlet temperatures, flow and two flags as a value type
' with field-wise equality. The copy constructor, Equals and GetHashCode all work over the same
' six fields. Flow_KgPerMin converts Flow and uses Decimal.MaxValue as its failure value.
Imports GalviNor.Util

Namespace HeatExchange.Stream
    <Serializable()> Public Structure structDivision

#Region " Fields "

        Public Name As String
        Public MaxTemperature As Decimal
        Public TemperatureOut As Decimal
        Public Flow As Decimal
        Public FlowLocked As Boolean
        Public UseNTUMethod As Boolean

#End Region

#Region " Constructor "

        Public Sub New(ByVal structDiv As structDivision)

            ' This calls the typed Equals overload; a default source gets Name "" instead of
            ' Nothing, so such a copy no longer equals New structDivision, because
            ' String.Equals(Nothing, "") is False.
            If Not structDiv.Equals(New structDivision) Then
                Name = structDiv.Name
                MaxTemperature = structDiv.MaxTemperature
                TemperatureOut = structDiv.TemperatureOut
                Flow = structDiv.Flow
                FlowLocked = structDiv.FlowLocked
                UseNTUMethod = structDiv.UseNTUMethod
            Else
                Name = ""
                MaxTemperature = 0D
                TemperatureOut = 0D
                Flow = 0D
                FlowLocked = False
                UseNTUMethod = False
            End If

        End Sub

#End Region

#Region " Methods "

        Public Function Flow_KgPerMin() As Decimal

            Try

                If UtilModule.IsValidNumber(Flow) Then
                    ' For example, a Flow of 2.5 gives 150; a result too large for Decimal throws
                    ' OverflowException, which is caught below.
                    Return Flow * 60
                End If

                ' Decimal.MaxValue marks a flow that UtilModule.IsValidNumber rejects.
                Return Decimal.MaxValue

            Catch ex As Exception

                UtilModule.ExceptionAppend(ex)
                Return Decimal.MaxValue

            End Try

        End Function

        Public Overrides Function GetHashCode() As Integer

            Dim hash As Integer = 17
            ' XOR over the same fields that Equals checks keeps equal values hashing alike.
            hash = hash Xor If(Name Is Nothing, 0, Name.GetHashCode())
            hash = hash Xor MaxTemperature.GetHashCode()
            hash = hash Xor TemperatureOut.GetHashCode()
            hash = hash Xor Flow.GetHashCode()
            hash = hash Xor FlowLocked.GetHashCode()
            hash = hash Xor UseNTUMethod.GetHashCode()
            Return hash

        End Function

        Public Overloads Function Equals(ByVal other As structDivision) As Boolean

            Dim result As Boolean = True

            ' String.Equals is ordinal and case-sensitive, and the chain stops at the first
            ' differing field.
            If Not String.Equals(Name, other.Name) Then
                result = False
            ElseIf Not Flow.Equals(other.Flow) Then
                result = False
            ElseIf Not FlowLocked.Equals(other.FlowLocked) Then
                result = False
            ElseIf Not UseNTUMethod.Equals(other.UseNTUMethod) Then
                result = False
            ElseIf Not MaxTemperature.Equals(other.MaxTemperature) Then
                result = False
            ElseIf Not TemperatureOut.Equals(other.TemperatureOut) Then
                result = False
            End If

            Return result

        End Function

#End Region

    End Structure
End Namespace
