' Adds, for exchangers fed by other named streams, a list of those stream names and an
' UpdateExchanger step that subclasses implement with a specific heat and a delegate that looks up
' a heat recovery stream by name. The hot side is always a fresh blank stream, the validated
' outlet is the cold side's outlet as it stands, and every such exchanger counts as available for
' preheating. Equality adds the name list to the base comparison, compared in order.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance
Namespace HeatExchange.Stream.Exchanger
    Public MustInherit Class IOExchanger
        Inherits AHRExchanger

#Region "Variables"

        ''' <summary>
        ''' May be Nothing: the parameterized constructor stores whatever list it gets, including
        ''' the default Nothing.
        ''' </summary>
        Protected marrStreamNames As List(Of String)

#End Region


#Region "Properties"
#Region "Override Properties"
        Public Overrides ReadOnly Property HotSide As ExchangerStream
            Get
                ' A new blank stream with Null temperatures and flow is built on every read, so
                ' changes made to it are not kept.
                Return New ExchangerStream(Me.Name, Units.Temperature.Null, Units.Temperature.Null, Units.MassFlow.Null)
            End Get
        End Property
#End Region

#Region "Abstract Methods"
        Public MustOverride Sub UpdateExchanger(ByVal StreamCp As Units.SpecificHeat, ByVal GetHeatRecoveryStream As HeatRecoveryDelegates.GetHeatRecoveryStreamDelegate)
#End Region

#Region "Property MixStreamName"
        Public Property StreamNames As List(Of String)
            Get
                Return marrStreamNames
            End Get
            Set(value As List(Of String))
                marrStreamNames = value
                Me.NotifyPropertyChanged("StreamNames")
            End Set
        End Property

#End Region

#End Region

#Region "Constructors"

        Public Sub New()
            MyBase.New()
            marrStreamNames = New List(Of String)
        End Sub

        Public Sub New(ByVal Name As String, ByVal StreamTin As Units.Temperature, ByVal StreamTout As Units.Temperature, ByVal TemperatureOut As Units.Temperature, ByVal Flow As Units.MassFlow, Optional StreamNames As List(Of String) = Nothing, Optional Substance As ASubstance = Nothing)
            MyBase.New(Name, TemperatureOut, Flow, StreamTin, StreamTout, Substance)
            ' The caller's list is stored by reference, so later changes to it show through here.
            marrStreamNames = StreamNames
        End Sub

        Public Sub New(ByVal Exchanger As IOExchanger)
            MyBase.New(Exchanger)
            ' The copy gets its own list holding the same names; a Nothing list stays Nothing.
            If Exchanger.StreamNames IsNot Nothing Then marrStreamNames = New List(Of String)(Exchanger.StreamNames)
        End Sub

#End Region

#Region "Functions"
#Region "Override Functions"
        Public Overrides Function Equals(other As Object) As Boolean
            Dim Exchanger As IOExchanger
            Dim BaseValue As Boolean
            Exchanger = TryCast(other, IOExchanger)
            If Exchanger Is Nothing Then
                Return False
            Else
                ' Name lists match only when both are Nothing or both hold the same names in the
                ' same order, compared case-sensitively with String.Equals.
                If (marrStreamNames Is Nothing And Exchanger.StreamNames IsNot Nothing) Then
                    Return False
                ElseIf (marrStreamNames IsNot Nothing And Exchanger.StreamNames Is Nothing) Then
                    Return False
                ElseIf marrStreamNames IsNot Nothing And Exchanger.StreamNames IsNot Nothing Then
                    If Not marrStreamNames.Count.Equals(Exchanger.StreamNames.Count) Then
                        Return False
                    Else
                        For i As Integer = 0 To marrStreamNames.Count - 1
                            If Not marrStreamNames(i).Equals(Exchanger.StreamNames(i)) Then
                                Return False
                            End If
                        Next
                    End If
                End If
                BaseValue = MyBase.Equals(Exchanger)
                If Not BaseValue Then
                    Return False
                End If
            End If
            Return True
        End Function

        Public Overrides Function GetHashCode() As Integer
            Dim Hash As Integer
            Dim MyBaseHash As Integer
            Dim StreamNameHash As Integer
            MyBaseHash = MyBase.GetHashCode
            Hash = 17
            Hash = Hash Xor MyBaseHash
            ' XOR over the names ignores order, which stays consistent with the ordered check in
            ' Equals because equal lists still give equal hashes.
            If marrStreamNames IsNot Nothing Then
                For Each StreamName As String In marrStreamNames
                    StreamNameHash = StreamName.GetHashCode
                    Hash = Hash Xor StreamNameHash
                Next
            End If
            Return Hash
        End Function


        Public Overrides Function GetValidatedTemperatureOut() As Units.Temperature
            ' Returns the cold side's own temperature object, not a clone, with no check applied.
            Return Me.ColdSide.FinalTemperature
        End Function

        ''' <summary>
        ''' Every exchanger of this kind reports itself available.
        ''' </summary>
        Public Overrides Function IsAvailableForPreheating() As Boolean
            Return True
        End Function

#End Region

#End Region

    End Class


End Namespace
