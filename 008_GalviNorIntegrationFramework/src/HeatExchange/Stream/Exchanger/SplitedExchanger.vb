' Models a split point that shares its base's stream-name handling but recomputes nothing, since
' UpdateExchanger only clears JustBeenSwapped. Clone goes through the copy constructor, and
' equality and hashing add only a type check to the base comparison.
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance


Namespace HeatExchange.Stream.Exchanger
    Public Class SplitedExchanger
        Inherits IOExchanger

#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Name As String, ByVal StreamTin As Units.Temperature, ByVal StreamTout As Units.Temperature, ByVal TemperatureOut As Units.Temperature, ByVal Flow As Units.MassFlow, Optional StreamNames As List(Of String) = Nothing, Optional Substance As ASubstance = Nothing)
            MyBase.New(Name, StreamTin, StreamTout, TemperatureOut, Flow, StreamNames, Substance)

        End Sub


        Public Sub New(ByVal Exchanger As SplitedExchanger)
            MyBase.New(Exchanger)

        End Sub

#End Region

#Region "Functions"
#Region "Overrides Functions"

        ''' <summary>
        ''' The copy gets its own name list and a cloned cold side but no chain links.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New SplitedExchanger(Me)
        End Function

        ''' <summary>
        ''' A MixedExchanger holding the same data never equals a SplitedExchanger, because each
        ''' Equals checks for its own type.
        ''' </summary>
        Public Overloads Overrides Function equals(other As Object) As Boolean
            Dim Exchanger As SplitedExchanger
            Dim BaseValue As Boolean
            Exchanger = TryCast(other, SplitedExchanger)
            If Exchanger Is Nothing Then
                Return False
            Else
                BaseValue = MyBase.Equals(Exchanger)
                If Not BaseValue Then
                    Return False
                End If

            End If
            Return True
        End Function

        Public Overloads Overrides Function GetHashCode() As Integer
            Dim Hash As Integer

            Dim MyBaseHash As Integer
            MyBaseHash = MyBase.GetHashCode()
            Hash = Hash Xor MyBaseHash
            Return Hash
        End Function

        ''' <summary>
        ''' The cold side keeps the flow, temperatures and substance it was built or assigned with;
        ''' neither argument is used, and a Nothing delegate is accepted.
        ''' </summary>
        Public Overrides Sub UpdateExchanger(ByVal StreamCp As Units.SpecificHeat, ByVal GetHeatRecoveryStream As HeatRecoveryDelegates.GetHeatRecoveryStreamDelegate)
            JustBeenSwapped = False
        End Sub

#End Region
#End Region
    End Class
End Namespace
