Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance
Imports GalviNor.Integration.Framework.HeatExchange.Stream.ValidationRules
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.HeatRecoveryDelegates

Namespace HeatExchange.Stream.BoilerStreams

    ''' <summary>
    ''' Main feedwater stream of a boiler loop. Its makeup percentage splits the feed between the
    ''' make-up and condensate-return streams.
    ''' </summary>
    Public Class FeedwaterStream
        Inherits FeedwaterLoopElement


#Region "Constants"

        Protected Const CONDENSATE_RETURN_PERCENTAGE_PROPERTY_NAME As String = "CondensateReturnPercentage"

#End Region

#Region "Attributes"

        ''' <summary>
        ''' Stores the percentage of MakeUp Water
        ''' </summary>
        ''' <remarks></remarks>
        Private mdecMakeUpPercentage As Decimal = 40

#End Region

#Region "Properties"


        ''' <summary>
        ''' Percentage of Condensate return based on the makeup percentage
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property CondensateReturnPercentage As Decimal
            Get
                ' Valid only for 0 to 100. For example, a makeup of 40 gives 60.
                If IsValidNumber(mdecMakeUpPercentage) AndAlso mdecMakeUpPercentage <= 100 AndAlso mdecMakeUpPercentage >= 0 Then
                    Return 100 - mdecMakeUpPercentage
                End If
                ' -1 marks an out-of-range makeup percentage. Validation then receives a negative
                ' percentage instead of a computed one.
                Return -1
            End Get
        End Property

        ''' <summary>
        ''' Is the Name minus (Make Up and Condensate Return suffixes)
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property FeedwaterName As String
            Get
                Return Name
            End Get
        End Property

        ''' <summary>
        ''' Property setting the feedwater stream's makeup percentage, used to calculate the flow
        ''' rate of each other stream
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Private in ClassDiagram</remarks>
        Public Property MakeUpPercentage As Decimal
            Get
                Return mdecMakeUpPercentage
            End Get
            Set(ByVal value As Decimal)
                ' An unchanged value returns early, so PropertyChanged is raised only on a real
                ' change.
                If value.Equals(mdecMakeUpPercentage) Then
                    Return
                End If
                mdecMakeUpPercentage = value
                NotifyPropertyChanged("MakeUpPercentage")
            End Set
        End Property


        ''' <summary>
        ''' Rename some common properties and substance to show as they should appear for the main feedwater stream
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property Item(ByVal PropertyName As String) As String
            Get
                Select Case PropertyName
                    Case CONDENSATE_RETURN_PERCENTAGE_PROPERTY_NAME
                        ' Only the condensate-return percentage is checked here. Every other
                        ' property name falls through to the base class.
                        Return PercentageRule.GetValidator("Pourcentage du retour de condensat").ValidateError(CondensateReturnPercentage)
                End Select
                Return MyBase.Item(PropertyName)
            End Get
        End Property
#End Region

#Region "Constructor"

        ''' <summary>
        ''' Create a heat recovery stream by using its equipment name
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyBase.New()
            ' Same default as the field initializer: 40 % make-up, so 60 % condensate.
            mdecMakeUpPercentage = 40

            EquipmentType = BaseEquipmentType.FEEDWATER_STREAM
            _XsiType = "FeedwaterStream"
        End Sub

        Public Sub New(ByVal Name As String, Optional ByVal MakeUpPercentage As Decimal = 40)
            MyBase.New(Name)
            _XsiType = "FeedwaterStream"
            ' Existing exchangers are cleared so the mix exchanger added below is the only one.
            Exchangers.Clear()
            Me.mdecMakeUpPercentage = MakeUpPercentage

            Dim List As New List(Of String)
            List.Add(MakeUpStream.GenerateMakeUpName(Name))
            List.Add(CondensateReturnStream.GenerateCondensateReturnName(Name))

            ' The mix exchanger refers to the make-up and condensate streams by name. Those
            ' streams must be named with the generators for this feedwater name.
            Dim mixExchanger As New MixedExchanger("Mix", InitialTemperature.Clone, FinalTemperature.Clone, Temperature.Null, MassFlow.Null, List, Substance.Clone)

            ' Added first, ahead of any exchanger added later.
            Exchangers.AddFirst(mixExchanger)

            EquipmentType = BaseEquipmentType.FEEDWATER_STREAM
        End Sub

        Public Sub New(ByVal Stream As FeedwaterStream)
            MyBase.New(Stream)
            _XsiType = "FeedwaterStream"

            If Stream Is Nothing Then
                Return
            End If

            ' When both checks match, the FeedwaterStream check runs second, so its
            ' MakeUpPercentage takes precedence.
            If TypeOf Stream Is HeatRecoveryStream Then mdecMakeUpPercentage = CType(Stream, HeatRecoveryStream)._SuperClassMakeUpPercentage
            If TypeOf Stream Is FeedwaterStream Then
                mdecMakeUpPercentage = CType(Stream, FeedwaterStream).MakeUpPercentage
            End If

            EquipmentType = Stream.EquipmentType
        End Sub

        Public Sub New(ByVal Stream As HeatRecoveryStream)
            MyBase.New(Stream)
            _XsiType = "FeedwaterStream"

            If Stream Is Nothing Then
                Return
            End If

            ' Keeps the 40 % default when the source carries no make-up percentage.
            If _SuperClassMakeUpPercentage IsNot Nothing Then mdecMakeUpPercentage = _SuperClassMakeUpPercentage

        End Sub


#End Region

#Region "Functions and Sub"

        ''' <summary>
        ''' Deep Copy
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function Clone() As Object
            Return New FeedwaterStream(Me)
        End Function

        ''' <summary>
        ''' Creates a heat load of how much energy it takes to heat the stream from its fluid (walue approximated
        ''' by substance inventory after which temperature is fixed) to reach 100 c
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function EnergyRequiredToReach100Celsius() As HeatLoad
            ' Substance is not checked because water's Cp is always used below.
            If Not UnitUtil.AreValidNumbers(FlowRate, FinalTemperature) Then
                Return HeatLoad.Null
            End If

            Dim waterSpecificHeat As SpecificHeat = SubstancesInventory.GetInventory.GetLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Water).Cp.Clone
            ' Heat from the final temperature up to 100 °C. For example, 2 kg/s at 60 °C gives 40
            ' K × 4.18 kJ/(kg·K) × 2 kg/s ≈ 334 kW.
            Return New HeatLoad(FlowRate, waterSpecificHeat, New Temperature(100, Temperature.Unit.Celsius), FinalTemperature)
        End Function

        ''' <summary>
        ''' Override of Equals method (considers type and attributes of the object)
        ''' </summary>
        ''' <param name="other"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function Equals(ByVal other As Object) As Boolean
            If Not TypeOf other Is FeedwaterStream Then
                Return False
            End If

            Dim otherStream As FeedwaterStream = DirectCast(other, FeedwaterStream)

            ' The percentage is compared exactly as a Decimal before the base attributes.
            If Not (mdecMakeUpPercentage.Equals(otherStream.MakeUpPercentage)) Then
                Return False
            End If

            Return MyBase.Equals(other)
        End Function

        ''' <summary>
        ''' Override of GetHashCode containing type and attributes of the object
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function GetHashCode() As Integer
            Dim hashCode As Integer = MyBase.GetHashCode
            ' The percentage is mixed into the hash because Equals also compares it.
            hashCode = hashCode Xor mdecMakeUpPercentage.GetHashCode
            Return hashCode
        End Function

        ''' <summary>
        ''' Total heat being restitued into the boiler through its feed water loop
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function TotalHeatRecoveredInFeedwaterLoop(ByVal GetHeatRecoveryStream As GetHeatRecoveryStreamDelegate) As HeatLoad
            If GetHeatRecoveryStream Is Nothing Then
                Return HeatLoad.Null
            End If

            ' CType gives Nothing when the lookup returns Nothing. A stream of another type under
            ' that name throws InvalidCastException.
            Dim makeUp As MakeUpStream = CType(GetHeatRecoveryStream(MakeUpName), MakeUpStream)
            Dim conReturn As CondensateReturnStream = CType(GetHeatRecoveryStream(CondensateReturnName), CondensateReturnStream)

            ' Or evaluates both sides. Either stream missing gives a null load.
            If makeUp Is Nothing Or conReturn Is Nothing Then
                Return HeatLoad.Null
            End If

            Dim makeUpHR As HeatLoad = makeUp.HeatRecovered
            Dim conReturnHR As HeatLoad = conReturn.HeatRecovered
            Dim feedHR As HeatLoad = Me.HeatRecovered
            Dim conReturnInHr As HeatLoad = conReturn.HeatInCondensateReturn(GetHeatRecoveryStream)

            ' Any single invalid part makes the whole total null rather than a partial sum.
            If Not UnitUtil.AreValidNumbers(makeUpHR, conReturnHR, feedHR, conReturnInHr) Then Return HeatLoad.Null

            ' Sum of the heat recovered on the three loop streams plus the heat carried in by the
            ' condensate return.
            Return makeUpHR.Add(conReturnHR, feedHR, conReturnInHr)
        End Function

        ''' <summary>
        ''' Renames properties for the feedwater stream, adds an error message for invalid percentage
        ''' </summary>
        ''' <param name="NameSuffix"></param>
        ''' <param name="ErrorStack"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function ValidateEquipment(ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)

            Dim ErrorString As String = Nothing

            ErrorStack = MyBase.ValidateEquipment(NameSuffix, ErrorStack)

            ' The top item of the base result is dropped. A summary item for this stream is pushed
            ' again at the end, after the percentage error, so it stays on top.
            If ErrorStack.Count > 0 Then
                ErrorStack.Pop()
            End If

            ' For example, a suffix "Boiler" becomes " (Boiler)".
            NameSuffix = " (" & NameSuffix & ")"


            'Make Up Percentage
            ErrorString = Item(CONDENSATE_RETURN_PERCENTAGE_PROPERTY_NAME)
            ' The percentage error is reported under the condensate-return property, since that
            ' value is derived from the makeup percentage.
            If Not IsNullOrEmptyString(ErrorString) Then
                ErrorStack.Push(New ValidationItem(Name & NameSuffix, ErrorString, enumSeverity.Errors, ValidationItem.enumMessage.RC_INVALID_INCORRECT_VALUE, BaseEquipmentType.NONE))
            End If

            'Set stream validity
            If ErrorStack.Count = 0 Then
                ' The count covers every item on the stack, including items the caller passed in.
                ' Any prior item therefore makes this stream invalid.
                IsValid = True
            Else
                IsValid = False
            End If

            ErrorStack.Push(New ValidationItem(Name & NameSuffix, BaseEquipmentType.NONE))

            Return ErrorStack

        End Function


#End Region

    End Class

End Namespace
