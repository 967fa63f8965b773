#Region "Imports"
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources.ResourcesUtil

Imports System.Math

Imports UOMItems = GalviNor.Units
Imports Lang = GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.BaseFramework.Stream
Imports GalviNor.Units
#End Region

Namespace HeatExchange.Stream

    ''' <summary>
    ''' Object holding information regarding a process or utility streams.
    ''' </summary>
    Public Class ProcessStream
        Inherits BaseEquipment
        Implements IValidateEquipment

#Region "Members"
        ''' <summary>
        ''' Percent of condensate returned. ValidateEquipment treats 0 or less as no condensate,
        ''' which frees a BoilerFeedWater stream from needing a FeedWater stage.
        ''' </summary>
        Private mdecCondensateReturn As Decimal = 60
        ''' <summary>
        ''' Identification Number
        ''' </summary>
        Private mstrID As String = ""
        ''' <summary>
        ''' Fluid (Gas: Dry air, etc... Cake: maple syrup, etc... Liquid: water, etc...)
        ''' </summary>
        Private mintFluid As Integer = 30
        ''' <summary>
        ''' Fluid Type (Process, Effluent)
        ''' </summary>
        Protected menumFluidType As StreamType.enumStreamType = StreamType.enumStreamType.LiquidEffluent
        ''' <summary>
        ''' Flow Rate
        ''' </summary>
        Private mdblFlowRate As New MassFlow(5, MassFlow.Unit.KiloPerSecond)
        ''' <summary>
        ''' Heat Capacity flow rate
        ''' </summary>
        Private mdblSpecificHeat As SpecificHeat = SpecificHeat.GenerateWaterCP()
        ''' <summary>
        ''' Input temperature
        ''' </summary>
        Private mdblInitialTemperature As New Temperature(5, Temperature.Unit.Celsius)
        ''' <summary>
        ''' Output temperature
        ''' </summary>
        Private mdblFinalTemperature As New Temperature(60, Temperature.Unit.Celsius)
        ''' <summary>
        ''' Temperature difference
        ''' </summary>
        Private mdblTemperatureContribution As New DeltaTemperature(-1, DeltaTemperature.Unit.Celsius)
        ''' <summary>
        ''' Steam Pressure (psi)
        ''' </summary>
        Private mdblSteamPressure As Decimal = 50
        ''' <summary>
        ''' Heat load (kWatt)
        ''' </summary>
        Private mdblDuty As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        ''' <summary>
        ''' Determine if the module is ON/OFF (Selected/Unselected)
        ''' </summary>
        Private mboolModuleGlobalChecked As Boolean = False
        ''' <summary>
        ''' Sub flows (Used for process optimization)
        ''' </summary>
        Protected marrDivision As SerializableSortedList(Of Integer, structDivision)

        Private mstrExchangerName As String = ""

        Private mboolIsExtractedStream As Boolean = False

        Private mstrComment As String = ""

        Private mdecUtilityEfficiency As Decimal = 85.0#

#End Region

#Region "Constants"
        ''' <summary>
        ''' Resource string identifiers passed to GetString.
        ''' </summary>
        Private Const STR_DUTY As Integer = 956
        Private Const STR_FLOW_INVALID As Integer = 1123
        Private Const STR_STEAM As Integer = 1141
        Private Const STR_INIT_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATON As Integer = 7156
        Private Const STR_INIT_TEMP_IS_INVALIDE As Integer = 7157
        Private Const STR_FINAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATON As Integer = 7158
        Private Const STR_FINAL_TEMP_IS_INVALIDE As Integer = 7159
        Private Const STR_INIT_TEMP_UPPER As Integer = 9400
        Private Const STR_FINAL_TEMP_UPPER As Integer = 9401
        Private Const STR_FINAL_TEMP_MUST_BE_LOWER_THAN_INIT_TEMP As Integer = 9402
        Private Const STR_FLOW_RATE_OUTSIDE_EXPECTED_RANGE_OF_OPERATON As Integer = 9403
        Private Const STR_STEAM_PRESSURE_OUTSIDE_EXPECTED_RANGE_OF_OPERATON As Integer = 9404
        Private Const STR_STEAM_PRESSURE_IS_INVALID As Integer = 9405
        Private Const STR_SPECIFIC_HEAT_OUTSIDE_EXPECTED_RANGE_OF_OPERATON As Integer = 9406
        Private Const STR_SPECIFIC_HEAT_IS_INVALID As Integer = 9407
        Private Const STR_YOU_HAVE_SELECT_EQUIPMENT_TO_HEAT_THE_STREAM_AT_STAGE_NO As Integer = 9408
        Private Const STR_TEMP_OUT_FOR_THE_STAGE_NO As Integer = 9409
        Private Const STR_SHOULD_BE_LESS_THAN_FINAL_TEMP_OF_THE_STREAM As Integer = 9410
        Private Const STR_MUST_BE_LOWER_THAN_MAX_TEMP_OF_THIS_STAGE As Integer = 9411
        Private Const STR_FLOW_RATE_FOR_THE_STAGE_NO As Integer = 9412
        Private Const STR_NOT_VALID_PROBABLY_BECAUSE_FEED_WATER_NOT_LINKED_WITH_ANY_BOILER_OR_DEAERATOR As Integer = 9413
        Private Const STR_MUST_BE_HIGHER_THAN_TEMP_OUT_OF_STAGE_NO As Integer = 9414
        Private Const STR_FEEDWATER_STREAM_DOES_NOT_MIX_WITH_CONDENSATE As Integer = 9415
        Private Const STR_SHOULD_BE_EQUAL_OR_LESS_THAN_FINAL_TEMP_OF_THE_STREAM As Integer = 9416
        Private Const STR_SHOULD_BE_BETWEEN_THE_TIN_AND_TOUT_OF_THE_STREAM As Integer = 9417
        Private Const STR_MUST_BE_HIGHER_THAN As Integer = 9418
#End Region

        ''' <summary>
        ''' Set equipement type and initialize Divisions
        ''' </summary>
        Public Sub New()
            ' Divisions start empty, so DivisionsAreValid is False and the calculations return
            ' Decimal.MaxValue until stages are added.
            Me.EquipmentType = BaseEquipmentType.STREAM
            marrDivision = New SerializableSortedList(Of Integer, structDivision)()
        End Sub

        ''' <summary>
        ''' Set equipement type and initialize Divisions and name
        ''' </summary>
        Public Sub New(ByVal Name As String)
            Me.New()
            Me.Name = Name
        End Sub

        Public Overloads Function Equals(ByVal other As ProcessStream, Optional ByVal CompareDivisons As Boolean = True) As Boolean

            If Not MyBase.Equals(other) Then Return False
            If Not mdblDuty.Equals(other.Duty) Then Return False
            If Not mdblFinalTemperature.Equals(other.FinalTemperature) Then Return False
            If Not mdblFlowRate.Equals(other.FlowRate) Then Return False
            If Not mdblInitialTemperature.Equals(other.InitialTemperature) Then Return False
            If Not mdblSpecificHeat.Equals(other.SpecificHeat) Then Return False
            If Not mdblSteamPressure.Equals(other.SteamPressure) Then Return False
            ' Compares the stored field, not the property. An unset -1 therefore differs from an
            ' explicitly set default of the same size.
            If Not mdblTemperatureContribution.Equals(other.mdblTemperatureContribution) Then Return False
            If Not mdecCondensateReturn.Equals(other.CondensateReturnPercent) Then Return False
            If Not mboolIsExtractedStream.Equals(other.IsExtractedStream) Then Return False
            If Not mboolModuleGlobalChecked.Equals(other.ModuleGlobalChecked) Then Return False
            If Not menumFluidType.Equals(other.FluidType) Then Return False
            If Not mintFluid.Equals(other.Fluid) Then Return False
            If Not mstrComment.Equals(other.Comment) Then Return False
            If Not mstrExchangerName.Equals(other.ExchangerName) Then Return False
            If Not mstrID.Equals(other.mstrID) Then Return False
            ' With CompareDivisons False, streams match on stream-level data alone. Otherwise both
            ' streams must hold the same number of divisions under the same keys.
            If CompareDivisons Then
                If marrDivision.Count <> other.Divisions.Count Then Return False
                For Each Key In marrDivision.Keys
                    If Not other.Divisions.Keys.Contains(Key) Then Return False
                    If Not marrDivision.Item(Key).Equals(other.Divisions.Item(Key)) Then Return False
                Next
            End If
            Return True
        End Function

        Public Overrides Function Equals(other As Object) As Boolean
            Dim otherPs As ProcessStream = TryCast(other, ProcessStream)
            If otherPs Is Nothing Then Return False
            ' This comparison includes divisions, and a Nothing or non-ProcessStream argument
            ' gives False.
            Return Equals(otherPs)
        End Function

#Region "Properties"

        ''' <summary>
        ''' Fluid (Gas: Dry air, etc... Cake: maple syrup, etc... Liquid: water, etc...)
        ''' </summary>
        Public Property Fluid() As Integer
            Get
                Return mintFluid
            End Get
            Set(ByVal value As Integer)
                mintFluid = value
            End Set
        End Property

        ''' <summary>
        ''' Fluid Type (Process, Effluent)
        ''' </summary>
        Public Property FluidType() As StreamType.enumStreamType
            Get
                Return menumFluidType
            End Get
            Set(ByVal value As StreamType.enumStreamType)
                menumFluidType = value
            End Set
        End Property

        ''' <summary>
        ''' Flow Rate
        ''' </summary>
        Public Property FlowRate() As UOMItems.MassFlow
            Get
                Return mdblFlowRate
            End Get
            Set(ByVal value As UOMItems.MassFlow)
                mdblFlowRate = value
                ' Every unlocked division that is not FeedWater takes the new flow. Assigning
                ' Divisions afterwards does not repeat this.
                Call UpdateDivisionFlowRate()
            End Set
        End Property

        ''' <summary>
        ''' Heat Capacity flow rate
        ''' </summary>
        Public Property SpecificHeat() As UOMItems.SpecificHeat
            Get
                Return mdblSpecificHeat
            End Get
            Set(ByVal value As UOMItems.SpecificHeat)
                mdblSpecificHeat = value
            End Set
        End Property

        ''' <summary>
        ''' Input temperature
        ''' </summary>
        Public Property InitialTemperature() As UOMItems.Temperature
            Get
                Return mdblInitialTemperature
            End Get
            Set(ByVal value As UOMItems.Temperature)
                mdblInitialTemperature = value
            End Set
        End Property

        ''' <summary>
        ''' Output temperature
        ''' </summary>
        Public Property FinalTemperature() As UOMItems.Temperature
            Get
                Return mdblFinalTemperature
            End Get
            Set(ByVal value As UOMItems.Temperature)
                mdblFinalTemperature = value
            End Set
        End Property

        ''' <summary>
        ''' Temperature difference
        ''' </summary>
        Public Property TemperatureContribution() As UOMItems.DeltaTemperature
            Get
                ' A negative stored value means none was set, and the fluid-type default is
                ' returned instead. Example: the initial -1 °C on a LiquidEffluent stream reads
                ' back as 5 °C.
                If mdblTemperatureContribution.Value(DeltaTemperature.Unit.Celsius) < 0 Then
                    Return GetDefaultTemperatureContribution(menumFluidType)
                Else
                    Return mdblTemperatureContribution
                End If
            End Get
            Set(ByVal value As UOMItems.DeltaTemperature)
                mdblTemperatureContribution = value
            End Set
        End Property

        ''' <summary>
        ''' Steam Pressure (psi)
        ''' </summary>
        Public Property SteamPressure() As Decimal
            Get
                Return mdblSteamPressure
            End Get
            Set(ByVal value As Decimal)
                mdblSteamPressure = value
            End Set
        End Property

        Public Property Comment As String
            Get
                Return mstrComment
            End Get
            Set(value As String)
                mstrComment = value
            End Set
        End Property

        ''' <summary>
        ''' Heat load (kWatt)
        ''' </summary>
        Public Property Duty() As UOMItems.HeatLoad
            Get
                Return mdblDuty
            End Get
            Set(ByVal value As UOMItems.HeatLoad)
                mdblDuty = value
            End Set
        End Property

        ''' <summary>
        ''' Set the checked state of the stream for the Global Model
        ''' </summary>
        Public Property ModuleGlobalChecked() As Boolean
            Get
                Return mboolModuleGlobalChecked
            End Get
            Set(ByVal value As Boolean)
                mboolModuleGlobalChecked = value
            End Set
        End Property

        ''' <summary>
        ''' Sub flows (Used for process optimization)
        ''' </summary>
        Public Property Divisions() As SerializableSortedList(Of Integer, structDivision)
            Get
                Return marrDivision
            End Get
            Set(ByVal value As SerializableSortedList(Of Integer, structDivision))
                marrDivision = value
            End Set
        End Property

        Public Property ExchangerName As String
            Get
                Return mstrExchangerName
            End Get
            Set(value As String)
                mstrExchangerName = value
            End Set
        End Property

        Public Property IsExtractedStream As Boolean
            Get
                Return mboolIsExtractedStream
            End Get
            Set(value As Boolean)
                mboolIsExtractedStream = value
            End Set
        End Property

        Public Property CondensateReturnPercent As Decimal
            Get
                Return mdecCondensateReturn
            End Get
            Set(value As Decimal)
                mdecCondensateReturn = value
            End Set
        End Property

        Public Property UtilityEfficiency As Decimal
            Get
                Return mdecUtilityEfficiency
            End Get
            Set(value As Decimal)
                mdecUtilityEfficiency = value
            End Set
        End Property

#End Region

        Public Sub New(Stream As ProcessStream, Optional CopyReferences As Boolean = True)
            Me.New()
            ' A Nothing source leaves a default stream, because Me.New has already run.
            If Stream Is Nothing Then Return
            Name = Stream.Name
            IsValid = Stream.IsValid
            If Stream.ExchangerName Is Nothing Then
                mstrExchangerName = ""
            Else
                mstrExchangerName = Stream.ExchangerName
            End If
            mboolModuleGlobalChecked = Stream.ModuleGlobalChecked
            mdblDuty = New HeatLoad(Stream.Duty)
            mdblInitialTemperature = New Temperature(Stream.InitialTemperature)
            mdblFinalTemperature = New Temperature(Stream.FinalTemperature)
            mdblFlowRate = New MassFlow(Stream.FlowRate)
            mdblInitialTemperature = New Temperature(Stream.InitialTemperature)
            mdblSpecificHeat = New SpecificHeat(Stream.SpecificHeat)
            mdblSteamPressure = Stream.SteamPressure
            ' Copied through the property, so an unset contribution is stored in the copy as the
            ' resolved fluid-type default.
            mdblTemperatureContribution = New DeltaTemperature(Stream.TemperatureContribution)
            mintFluid = Stream.Fluid
            menumFluidType = Stream.FluidType
            mboolIsExtractedStream = Stream.IsExtractedStream
            mstrComment = Stream.Comment
            mdecCondensateReturn = Stream.CondensateReturnPercent
            mdecUtilityEfficiency = Stream.UtilityEfficiency
            If marrDivision Is Nothing Then marrDivision = New SerializableSortedList(Of Integer, structDivision)()
            If CopyReferences Then
                If Stream.Divisions IsNot Nothing Then
                    ' Keys are read as 1 to Count, so the source must number its divisions
                    ' contiguously from 1. CopyReferences False leaves the copy with no divisions.
                    For i As Integer = 1 To Stream.Divisions.Count
                        marrDivision.Add(i, New structDivision(Stream.Divisions(i)))
                    Next
                End If
            End If
        End Sub

        ''' <summary>
        '''  Set equipment type, initialize divisions, set the name, Checked state, inlet and outlet temperatures, 
        ''' Fluid type, Output flowrate, temperature contribution, Duty.
        ''' </summary>
        ''' <param name="Info">Structure containing information required to validate a stream</param>
        ''' <remarks>used by SA module 'Band-Aid'</remarks>
        Public Sub New(ByVal Info As structStreamGridInfo)
            ' Flow rate, specific heat and steam pressure are not taken from the grid info. They
            ' keep the class defaults of 5 kg/s, water Cp and 50.
            Me.New()
            Me.Name = Info.StreamName
            mstrExchangerName = ""
            mboolModuleGlobalChecked = Info.Selected
            mdblInitialTemperature = New Temperature(Info.InitialTemperature)
            mdblFinalTemperature = New Temperature(Info.FinalTemperature)
            mdblDuty = New HeatLoad(Info.Duty)
            menumFluidType = Info.FluidType
            If Info.TemperatureContribution Is Nothing Then
                ' A missing contribution becomes Decimal.MaxValue. That is not negative, so the
                ' getter returns it rather than the fluid-type default.
                mdblTemperatureContribution = New DeltaTemperature(Decimal.MaxValue)
            Else
                mdblTemperatureContribution = New DeltaTemperature(Info.TemperatureContribution)
            End If
            mboolIsExtractedStream = Info.IsExtractedStream
            mstrComment = Info.Comment
        End Sub

        Public Sub New(ByVal Info As HeatExchanger.structExchanger, ByVal IsHotStream As Boolean)
            Me.New()
            If IsHotStream Then
                Name = Info.HotStreamName
                ' Exchanger values are taken as °C, kg/s and kJ/kg°C here, whereas UpdateStream
                ' reads them in DefaultUnits.
                mdblInitialTemperature = New Temperature(Info.HotInitialTemperature, Temperature.Unit.Celsius)
                mdblFinalTemperature = New Temperature(Info.HotFinalTemperature, Temperature.Unit.Celsius)
                mdblTemperatureContribution = New DeltaTemperature(Info.HotDTMin, DeltaTemperature.Unit.Celsius)
                menumFluidType = Info.HotFluidType
                mdblFlowRate = New MassFlow(Info.HotFlowrate, MassFlow.Unit.KiloPerSecond)
                mdblSpecificHeat = New SpecificHeat(Info.HotCp, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                mdblSteamPressure = Info.HotSteamPressure
            Else
                ' The cold side leaves steam pressure at its current value, 50 by default.
                Name = Info.ColdStreamName
                mdblInitialTemperature = New Temperature(Info.ColdInitialTemperature, Temperature.Unit.Celsius)
                mdblFinalTemperature = New Temperature(Info.ColdFinalTemperature, Temperature.Unit.Celsius)
                mdblTemperatureContribution = New DeltaTemperature(Info.ColdDTMin, DeltaTemperature.Unit.Celsius)
                menumFluidType = Info.ColdFluidType
                mdblFlowRate = New MassFlow(Info.ColdFlowrate, MassFlow.Unit.KiloPerSecond)
                mdblSpecificHeat = New SpecificHeat(Info.ColdCp, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
            End If
            mboolModuleGlobalChecked = Info.Selected
            mstrExchangerName = Info.ExchangerName
            mdblDuty = New HeatLoad(Info.Duty)
            mboolIsExtractedStream = Info.IsExtractedExchanger
        End Sub

#Region "Functions"

        ''' <summary>
        ''' Calculates the heat load (dutyProcess) such that Input temperature is raised to the final temperature (Heating).
        ''' <para>1, -tin and Cp: Constant</para>
        ''' <para>2, Cp and Flow rate: Constant (absence of heat of vaporization)</para>
        ''' <para>3, Flow rate: Constant</para>
        ''' <para>c is specific heat at constant pressure [kJ/kg-K]</para>
        ''' <para>m is mass flow rate [kg/s]</para>
        ''' <para>DT is the change in temperature from the output of the stream and the input of the stream [°K or °C]</para>
        ''' <para>Q' is equal to m * c * dT</para>
        ''' </summary>
        ''' <returns>Duty needed to bring the stream from Input temperature to the output temperature: (Q') [kWatt]</returns>
        Public Function HotUtility() As UOMItems.HeatLoad
            Try
                If DivisionsAreValid() Then
                    ' Only a last stage, keyed by Count, that parses as HotUtility yields a duty.
                    ' Keys are assumed to run from 1 to Count without gaps.
                    If Parser.ParseHeatRecoveryStep(Me.marrDivision.Item(marrDivision.Count).Name) = Parser.enumHeatRecoveryStep.HotUtility Then
                        Dim dblTOut As New Temperature(Me.marrDivision.Item(marrDivision.Count).TemperatureOut, Temperature.Unit.Celsius)
                        Dim dblTin As New Temperature(0, Temperature.Unit.Celsius)
                        If marrDivision.Count = 1 Then
                            dblTin = New Temperature(InitialTemperature)
                        Else
                            ' The hot utility heats from the outlet of the stage before it, or
                            ' from the stream inlet when it is the only stage.
                            dblTin = New Temperature(marrDivision(marrDivision.Count - 1).TemperatureOut, Temperature.Unit.Celsius)
                        End If
                        If Not UnitUtil.AreValidNumbers({dblTin, dblTOut}) Then Return New HeatLoad(Decimal.MaxValue)
                        If Not UnitUtil.AreValidNumbers({GetDivisionFlow(marrDivision.Item(marrDivision.Count).Name), mdblSpecificHeat}) Then Return New HeatLoad(Decimal.MaxValue)
                        ' Example: 5 kg/s, cp 4.18 kJ/kg°C, heated from 60 °C to 80 °C gives
                        ' 5·4.18·20 = 418 kW.
                        Return New HeatLoad(GetDivisionFlow(marrDivision.Item(marrDivision.Count).Name), mdblSpecificHeat, dblTOut, dblTin)
                    Else ' No hot utility
                        Return New HeatLoad(Decimal.MaxValue)
                    End If
                End If
                ' Decimal.MaxValue is the no-result value here and on every failure path of these
                ' calculations, including exceptions.
                Return New HeatLoad(Decimal.MaxValue)
            Catch ex As Exception
                Console.WriteLine(ex.ToString)
                Return New HeatLoad(Decimal.MaxValue)
            End Try
        End Function

        ''' <summary>
        ''' Calculates the heat recovery of the stream subdivisions.
        ''' <para>Note that the boiler FeedWater system is considered as the first stage and hence the calculation should be <paramref> and divided into N sub division, each is in a charge of heat elevation. </paramref></para>
        ''' </summary>
        Public Function TotalHeatRecovery() As UOMItems.HeatLoad
            Try
                Dim dblDutyTotalDivisionHeatRecovery As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                ' Recovery needs at least two divisions. One valid division gives 0 kW, and
                ' invalid or empty divisions give Decimal.MaxValue.
                If DivisionsAreValid() And (marrDivision.Count > 1) Then

                    Select Case menumFluidType
                        Case StreamType.enumStreamType.BoilerFeedWater
                            Dim dblCondensateDuty As New HeatLoad(Decimal.MaxValue)
                            Dim objDivision As structDivision
                            For Each objDivision In Divisions
                                ' For BoilerFeedWater, each stage other than FeedWater and
                                ' HotUtility adds m·cp·(Tout − previous stage outlet) using its
                                ' own flow. A stage with an invalid outlet, flow or inlet is
                                ' skipped instead of failing the total.
                                If Not objDivision.Name.Equals(Parser.HeatRecoveryStepToString(Parser.enumHeatRecoveryStep.FeedWater)) And
                                   Not objDivision.Name.Equals(Parser.HeatRecoveryStepToString(Parser.enumHeatRecoveryStep.HotUtility)) AndAlso
                                   UtilModule.AreValidNumbers({objDivision.TemperatureOut}) And
                                   UnitUtil.AreValidNumbers({GetDivisionFlow(objDivision.Name), mdblSpecificHeat, GetPreviousDivisionTemperature(objDivision.Name)}) Then
                                    dblDutyTotalDivisionHeatRecovery = dblDutyTotalDivisionHeatRecovery.Add({New HeatLoad(GetDivisionFlow(objDivision.Name), mdblSpecificHeat, objDivision.TemperatureOut, GetPreviousDivisionTemperature(objDivision.Name).Value(Temperature.Unit.Celsius))})
                                ElseIf objDivision.Name.Equals(Parser.HeatRecoveryStepToString(Parser.enumHeatRecoveryStep.FeedWater)) Then
                                    ' CondensateHeatRecovery is recomputed for each FeedWater
                                    ' stage found. An invalid result is left out of the sum.
                                    dblCondensateDuty = CondensateHeatRecovery()
                                    If UnitUtil.IsValidNumber(dblCondensateDuty) Then dblDutyTotalDivisionHeatRecovery = dblDutyTotalDivisionHeatRecovery.Add({dblCondensateDuty})
                                End If
                            Next
                            Return New HeatLoad(dblDutyTotalDivisionHeatRecovery)
                        Case Else
                            ' For every other fluid type, recovery is the whole stream flow heated
                            ' from the inlet to the outlet of the second-to-last stage; the last
                            ' stage is left out. Example: 5 kg/s, cp 4.18 kJ/kg°C, 20 °C to 60 °C
                            ' gives 836 kW.
                            Dim dblTin As New Temperature(Me.marrDivision.Item(marrDivision.Count - 1).TemperatureOut, Temperature.Unit.Celsius)
                            Dim dblToutDivision1 As New Temperature(mdblInitialTemperature)
                            Return New HeatLoad(mdblFlowRate, mdblSpecificHeat, dblTin, dblToutDivision1)
                    End Select
                ElseIf DivisionsAreValid() And marrDivision.Count = 1 Then
                    Return New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                Else
                    Return New HeatLoad(Decimal.MaxValue)
                End If
            Catch ex As Exception
                ExceptionAppend(ex)
                Return New HeatLoad(Decimal.MaxValue)
            End Try
        End Function

        ''' <summary>
        ''' Calculates the amount of heat recovery provided by the condensate's return into the FeedWater.
        ''' <para>1, -Cp is Constant</para>
        ''' <para>2, -Cp and Flow rate are Constant (absence of heat of vaporization)</para>
        ''' <para>3, -Flow rate is Constant</para>
        ''' <para>Equation: q(Condensate) = m * c * dt</para>
        ''' <para>Where,</para>
        ''' <para>q(Condensate) is the heat from the condensate [kJ/kg]</para>
        ''' <para>c is specific heat at constant pressure [kJ/kg-K]</para>
        ''' <para>dt is the temperature differential between the process temperature and the condensate's temperature [°K]</para>
        ''' <para>m is mass flow rate [kg/s]</para>
        ''' </summary>
        Public Function CondensateHeatRecovery() As UOMItems.HeatLoad
            Try
                Dim dblCondensateDuty As Decimal = 0
                If DivisionsAreValid() And (marrDivision.Count > 1) Then
                    Select Case menumFluidType
                        Case StreamType.enumStreamType.BoilerFeedWater
                            Dim intIndex As Integer = -1
                            ' Every division named FeedWater is evaluated and the last one found
                            ' sets the result. With none, the duty stays 0 kW.
                            For Each objDivision As structDivision In Divisions
                                If objDivision.Name.Equals(Parser.HeatRecoveryStepToString(Parser.enumHeatRecoveryStep.FeedWater)) Then
                                    If UtilModule.IsValidNumber(objDivision.Flow) And UtilModule.IsValidNumber(objDivision.TemperatureOut) Then
                                        ' Condensate duty Q = cp·[m_fw·(Tout_fw − Tin) −
                                        ' m_stream·(Tprev − Tin)]. Tin is the stream inlet and
                                        ' Tprev is the outlet of the stage before the FeedWater
                                        ' stage. Example: cp 4.18 kJ/kg°C, feed water 6 kg/s to 70
                                        ' °C, stream 5 kg/s, inlet 20 °C, stage 1 at 40 °C gives
                                        ' (6·50 − 5·20)·4.18 = 836 kW. When FeedWater is stage 1,
                                        ' Tprev equals Tin and the second term is zero.
                                        dblCondensateDuty = (objDivision.Flow * (objDivision.TemperatureOut - InitialTemperature.Value(Temperature.Unit.Celsius)) - FlowRate.Value(MassFlow.Unit.KiloPerSecond) * (GetPreviousDivisionTemperature(objDivision.Name) - InitialTemperature).Value(DeltaTemperature.Unit.Celsius)) * SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                                    Else
                                        Return New HeatLoad(Decimal.MaxValue)
                                    End If
                                End If
                            Next
                            Return New HeatLoad(dblCondensateDuty, HeatLoad.Unit.KiloWatt)
                        Case Else
                            ' Streams other than BoilerFeedWater with two or more divisions get
                            ' Decimal.MaxValue, while a single valid division gives 0 kW below,
                            ' whatever the fluid type.
                            Return New HeatLoad(Decimal.MaxValue)
                    End Select
                ElseIf DivisionsAreValid() And marrDivision.Count = 1 Then
                    Return New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                Else
                    Return New HeatLoad(Decimal.MaxValue)
                End If

            Catch ex As Exception
                ExceptionAppend(ex)
                Return New HeatLoad(Decimal.MaxValue)
            End Try
        End Function

        ''' <summary>
        ''' Default minimum approach by fluid type: 5 °C for liquids, feed water, flash steam and
        ''' waste heat, 10 °C for gases and 20 °C for solids. Any other type, utilities and
        ''' combustion air included, gets Decimal.MaxValue.
        ''' </summary>
        Public Shared Function GetDefaultTemperatureContribution(ByVal FluidType As StreamType.enumStreamType) As UOMItems.DeltaTemperature

            Select Case FluidType
                Case StreamType.enumStreamType.ProcessLiquid, StreamType.enumStreamType.LiquidEffluent
                    Return New UOMItems.DeltaTemperature(5, DeltaTemperature.Unit.Celsius)
                Case StreamType.enumStreamType.ProcessGas, StreamType.enumStreamType.GasEffluent
                    Return New UOMItems.DeltaTemperature(10, DeltaTemperature.Unit.Celsius)
                Case StreamType.enumStreamType.ProcessSolid, StreamType.enumStreamType.SolidEffluent
                    Return New UOMItems.DeltaTemperature(20, DeltaTemperature.Unit.Celsius)
                Case StreamType.enumStreamType.BoilerFeedWater, StreamType.enumStreamType.WasteFlashSteam, StreamType.enumStreamType.UtilityWasteHeat
                    Return New UOMItems.DeltaTemperature(5, DeltaTemperature.Unit.Celsius)
                Case Else
                    Return New UOMItems.DeltaTemperature(Decimal.MaxValue)
            End Select

        End Function

        ''' <summary>
        ''' Determines if a stream is in a heat exchanger network.
        ''' </summary>
        ''' <returns> True if the stream is included in a heat exchanger; otherwise, it returns false.</returns>
        Public Function IsInExchanger() As Boolean
            If IsNullOrEmptyString(mstrExchangerName) Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Determines if a stream is defined as a process stream.
        ''' </summary>
        ''' <returns>True if the stream is defined as a process stream; otherwise, it returns false.</returns>
        Public Function IsProcess() As Boolean
            ' This instance test leaves out BoilerFeedWater, while the shared IsProcess(FluidType)
            ' counts it as a process type.
            Return (menumFluidType = StreamType.enumStreamType.ProcessLiquid) Or (menumFluidType = StreamType.enumStreamType.ProcessGas) Or (menumFluidType = StreamType.enumStreamType.ProcessSolid)
        End Function

        ''' <summary>
        ''' Determines if a stream is defined as an utility
        ''' </summary>
        ''' <returns>True if the stream is utility; otherwise, it returns false.</returns>
        Public Function IsUtility() As Boolean
            Return (menumFluidType = StreamType.enumStreamType.HotUtility) Or (menumFluidType = StreamType.enumStreamType.ColdUtility) Or (menumFluidType = StreamType.enumStreamType.Environment)
        End Function

        ''' <summary>
        ''' Determines if it is a hot stream.
        ''' </summary>
        ''' <returns>True if it is hot stream, that is to say initialtemperature > finaltemperature; otherwise, it returns false.</returns>
        ''' <remarks>When GalviNor.Integration.LanguageResources is upgraded, comparison can be done as follows:  (Me.mdblInitialTemperature.Value(Celsius, DefaultPrecision) > Me.mdblFinalTemperature.Value(Celsius, DefaultPrecision))</remarks>
        Public Function IsHotStream() As Boolean
            ' A HotUtility counts as hot whatever its temperatures. Equal inlet and outlet make
            ' any other stream neither hot nor cold.
            Return menumFluidType = StreamType.enumStreamType.HotUtility OrElse mdblInitialTemperature > mdblFinalTemperature
        End Function

        ''' <summary>
        ''' Determines if it is a cold stream.
        ''' </summary>
        ''' <returns>True if it is a cold stream, that is to say, iinitialtemperature < finaltemperature; otherwise, it returns false.</returns>
        ''' <remarks>When rd.commun.clbb is upgraded, comparison can be done as follows:  (Me.mdblInitialTemperature.Value(Celsius, DefaultPrecision) < Me.mdblFinalTemperature.Value(Celsius, DefaultPrecision))</remarks>
        Public Function IsColdStream() As Boolean
            Return menumFluidType = StreamType.enumStreamType.ColdUtility OrElse mdblInitialTemperature < mdblFinalTemperature
        End Function

        ''' <summary>
        ''' Determines if a FluidType is an effluent.
        ''' </summary>
        ''' <returns>Returns true if the FluidType is in the list of possible effluent types.</returns>
        ''' <remarks>Effluent are exit flow that could be use in a secondary process.</remarks>
        Public Function IsEffluent() As Boolean
            Return IsEffluent(menumFluidType)
        End Function

        ''' <summary>
        ''' Determines if a FluidType is an effluent.
        ''' </summary>
        ''' <param name="FluidType">FluidType to check</param>
        ''' <returns>Returns true if the FluidType is in the list of possible effluent types.</returns>
        ''' <remarks>Effluent are exit flow that could be use in a secondary process.</remarks>
        Public Shared Function IsEffluent(ByVal FluidType As StreamType.enumStreamType) As Boolean
            Select Case FluidType
                Case StreamType.enumStreamType.LiquidEffluent, StreamType.enumStreamType.GasEffluent, StreamType.enumStreamType.WasteFlashSteam, StreamType.enumStreamType.UtilityWasteHeat, StreamType.enumStreamType.SolidEffluent
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Determines if a FluidType is a Process Stream.
        ''' </summary>
        ''' <param name="FluidType">FluidType to check</param>
        ''' <returns>Returns true if the FluidType is in the list of possible process types.</returns>
        Public Shared Function IsProcess(ByVal FluidType As StreamType.enumStreamType) As Boolean
            Select Case FluidType
                Case StreamType.enumStreamType.ProcessLiquid, StreamType.enumStreamType.ProcessGas, StreamType.enumStreamType.BoilerFeedWater, StreamType.enumStreamType.ProcessSolid
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Determines if a StreamType is an Utility Stream.
        ''' </summary>
        ''' <param name="FluidType">FluidType to check</param>
        ''' <returns>Returns <paramref>Boolean</paramref> true if the FluidType is in the list of possible utilities types. False otherwise.</returns>
        Public Shared Function IsUtility(ByVal FluidType As StreamType.enumStreamType) As Boolean
            Select Case FluidType
                Case StreamType.enumStreamType.HotUtility, StreamType.enumStreamType.ColdUtility, StreamType.enumStreamType.Environment
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        Public Function IsUtilityFluidType() As Boolean
            Return IsUtility(menumFluidType)
        End Function

        ''' <summary>
        ''' Calculates the heat rate of a stream.
        ''' <para>Heat Rate = Duty / Temperature Differential</para>
        ''' </summary>
        ''' <returns>Heat Rate [kW/dT]</returns>
        ''' <remarks>This function could be use in a WasteHeat Validation in order to determine Exchanger Minimum Approach Temperature.</remarks>
        Public Function HeatRate() As Decimal
            ' Heat rate is |duty| / (outlet − inlet) in kW per °C. Invalid inputs, or a difference
            ' that fails IsValidDenominator, give 0. Example: 500 kW over 20 °C to 70 °C gives 10.
            If Not UnitUtil.AreValidNumbers({mdblFinalTemperature, mdblInitialTemperature, mdblDuty}) Then Return 0
            Dim dblDT As DeltaTemperature = mdblFinalTemperature - mdblInitialTemperature
            If Not IsValidDenominator(dblDT.Value(DeltaTemperature.Unit.Celsius)) Then Return 0
            Return Abs(mdblDuty.Value(HeatLoad.Unit.KiloWatt) / dblDT.Value(DeltaTemperature.Unit.Celsius))
        End Function

#Region "Divisions: Get/Set/Delete"

        ''' <summary>
        ''' Returns the temperature out of the previous stage defined by the division name provided as parameters.
        ''' <para>If the Tmax is lower than Tout before (when heat recovery is performed), the Tout of the previous stage becomes the Tin of the current stage.</para>
        ''' </summary>
        ''' <param name="DivisionName">Division name</param>
        ''' <returns>Temperature</returns>
        ''' <remarks>This function is used as sanitizing input parameter when Other Heat Recovery is considering in Stream Analyzer.</remarks>
        Public Function GetPreviousDivisionValidatedTemperatureOut(ByVal DivisionName As String) As Temperature
            ' An unknown name gives index -1, which resolves to a temperature of Decimal.MaxValue.
            Return GetPreviousDivisionValidatedTemperatureOut(GetDivisionIndex(DivisionName))
        End Function

        ''' <summary>
        ''' Returns the temperature out of the previous stage defined by the division index in the Divisions sorted list.
        ''' <para>If the Tmax is lower than Tout before (when heat recovery is performed), the Tout of the previous stage becomes the Tin of the current stage.</para>
        ''' </summary>
        ''' <param name="DivisionIndex">integer stage: 1, 2, 3, etc</param>
        ''' <returns>Temperature</returns>
        ''' <remarks>This function is used as sanitizing input parameter when Other Heat Recovery is considering in Stream Analyzer.</remarks>
        Public Function GetPreviousDivisionValidatedTemperatureOut(ByVal DivisionIndex As Integer) As Temperature
            Dim dblTemperature As Temperature = GetPreviousDivisionTemperature(DivisionIndex)
            Dim dblMaxTemperature As Temperature = GetPreviousDivisionMaxTemperature(DivisionIndex)
            ' OtherHeatRecovery stages are not bound by their Tmax, so their outlet is passed
            ' through as is.
            If Parser.ParseHeatRecoveryStep(GetPreviousDivisionName(DivisionIndex)) = Parser.enumHeatRecoveryStep.OtherHeatRecovery Then Return dblTemperature
            If Not UnitUtil.IsValidNumber(dblMaxTemperature) Then Return dblTemperature
            ' Example: a previous outlet of 90 °C with a previous Tmax of 80 °C gives 80 °C as the
            ' inlet of this stage.
            If dblTemperature > dblMaxTemperature Then Return dblMaxTemperature
            Return dblTemperature
        End Function

        Public Function GetCurrentDivisionValidatedTemperatureOut(ByVal DivisionIndex As Integer) As Temperature
            ' DivisionIndex is read directly as a key, with no lookup check.
            Dim dblTemperature As New Temperature(marrDivision(DivisionIndex).TemperatureOut)
            Dim dblMaxTemperature As New Temperature(marrDivision(DivisionIndex).MaxTemperature)
            If dblTemperature > dblMaxTemperature Then
                If Not UnitUtil.IsValidNumber(dblMaxTemperature) Then
                    ' An outlet above a Tmax that is not a valid number is replaced by the stream
                    ' outlet temperature.
                    Return (New Temperature(mdblFinalTemperature))
                Else
                    Return dblMaxTemperature
                End If
            End If
            Return dblTemperature
        End Function

        ''' <summary>
        ''' Returns the temperature out of the current stage defined by the division name provided as parameter.
        ''' <para>If the Tmax is lower than Tout before (when heat recovery is performed), the Tout of current stage is kept the same.</para>
        ''' </summary>
        ''' <param name="DivisionName">Division name</param>
        ''' <returns>Temperature</returns>
        Public Function GetCurrentDivisionValidatedTemperatureOut(ByVal DivisionName As String) As Temperature
            Dim intIndex As Integer = -1
            For i As Integer = 1 To marrDivision.Count
                If marrDivision.Item(i).Name.Equals(DivisionName) Then
                    intIndex = i
                    Exit For
                End If
            Next
            If intIndex.Equals(-1) Then
                Return New Temperature(Decimal.MaxValue)
            ElseIf intIndex > marrDivision.Count Then
                Return New Temperature(Decimal.MaxValue)
            End If
            Dim dblPreviousTemperature As Temperature = GetPreviousDivisionTemperature(intIndex)
            ' Order matters. An outlet below the stage inlet returns the inlet before Tmax is
            ' looked at, so a stage never reports cooling.
            If marrDivision.Item(intIndex).TemperatureOut < dblPreviousTemperature.Value(Temperature.Unit.Celsius) Then Return dblPreviousTemperature
            ' A missing Tmax leaves the outlet unclamped. If the outlet is also invalid, the
            ' capped outlet of the previous stage is used instead.
            If Not UtilModule.IsValidNumber(marrDivision.Item(intIndex).MaxTemperature) Then
                If UtilModule.IsValidNumber(marrDivision.Item(intIndex).TemperatureOut) Then
                    Return New Temperature(marrDivision.Item(intIndex).TemperatureOut)
                Else
                    Return GetPreviousDivisionValidatedTemperatureOut(DivisionName)
                End If
            End If
            ' When Tmax is below the stage inlet, clamping to it would fall under the inlet, so
            ' the raw outlet is kept. Example: inlet 50 °C, outlet 70 °C and Tmax 45 °C give 70
            ' °C; with Tmax 65 °C the next lines give 65 °C.
            If marrDivision.Item(intIndex).MaxTemperature < dblPreviousTemperature.Value(Temperature.Unit.Celsius) Then Return New Temperature(marrDivision.Item(intIndex).TemperatureOut)

            If marrDivision.Item(intIndex).TemperatureOut > marrDivision.Item(intIndex).MaxTemperature Then
                Return New Temperature(marrDivision.Item(intIndex).MaxTemperature)
            Else
                Return New Temperature(marrDivision.Item(intIndex).TemperatureOut)
            End If
        End Function

        ''' <summary>
        ''' Returns the Tmax of the division defined by the division name provided as parameter.
        ''' </summary>
        ''' <param name="DivisionName">Division name</param>
        ''' <returns>Temperature</returns>
        Public Function GetCurrentDivisionTMax(ByVal DivisionName As String) As Temperature
            Dim intIndex As Integer = -1
            For i As Integer = 1 To marrDivision.Count
                If marrDivision.Item(i).Name.Equals(DivisionName) Then
                    intIndex = i
                    Exit For
                End If
            Next
            If intIndex.Equals(-1) Then
                Return New Temperature(Decimal.MaxValue)
            ElseIf intIndex > marrDivision.Count Then
                Return New Temperature(Decimal.MaxValue)
            End If
            Return New Temperature(marrDivision.Item(intIndex).MaxTemperature)
        End Function

        ''' <summary>
        ''' Returns the flow rate of the division defined by the division index provided as parameter.
        ''' </summary>
        ''' <returns>MassFlow object</returns>
        Public Function GetDivisionFlow(ByVal DivisionIndex As Integer) As MassFlow
            ' The index must be an existing key. The flow is then found again by name, so with
            ' duplicate names the first match wins.
            Return GetDivisionFlow(Divisions(DivisionIndex).Name)
        End Function

        ''' <summary>
        ''' Returns the flow rate of the division defined by the division name provided as parameter.
        ''' </summary>
        ''' <param name="DivisionName">Division name</param>
        ''' <returns>MassFlow object</returns>
        Public Function GetDivisionFlow(ByVal DivisionName As String) As MassFlow
            Dim intIndex As Integer = -1
            For Each intKey In marrDivision.Keys
                If marrDivision.Item(intKey).Name.Equals(DivisionName) Then
                    intIndex = intKey
                    Exit For
                End If
            Next
            ' A key above Count is also treated as not found, and the flow is read in kg/s.
            If intIndex.Equals(-1) Then
                Return New MassFlow(Decimal.MaxValue)
            ElseIf intIndex > marrDivision.Count Then
                Return New MassFlow(Decimal.MaxValue)
            Else
                Return New MassFlow(marrDivision.Item(intIndex).Flow, MassFlow.Unit.KiloPerSecond)
            End If
        End Function

        ''' <summary>
        ''' Returns the temperature of the division defined by the division name provided as parameter.
        ''' </summary>
        ''' <param name="DivisionName">Division Name</param>
        ''' <returns>Temperature</returns>
        Public Function GetDivisionTemperatureOut(ByVal DivisionName As String) As Temperature
            Dim intIndex As Integer = -1
            For i As Integer = 1 To marrDivision.Count
                If marrDivision.Item(i).Name.Equals(DivisionName) Then
                    intIndex = i
                    Exit For
                End If
            Next
            If intIndex.Equals(-1) Then
                Return New Temperature(Decimal.MaxValue)
            ElseIf intIndex > marrDivision.Count Then
                Return New Temperature(Decimal.MaxValue)
            End If
            Return New Temperature(marrDivision.Item(intIndex).TemperatureOut)
        End Function

        ''' <summary>
        ''' Returns the temperature out of the previous stage regarding the current stage defined by the division name provided as parameter.
        ''' <para>If the stage is the first one, the input temperature of the stream is returned.</para>
        ''' </summary>
        ''' <returns>Temperature</returns>
        Public Function GetPreviousDivisionTemperature(ByVal DivisionName As String) As Temperature
            Dim intIndex As Integer = -1
            For i As Integer = 1 To marrDivision.Count
                If marrDivision.Item(i).Name.Equals(DivisionName) Then
                    intIndex = i
                    Exit For
                End If
            Next
            If intIndex.Equals(-1) Then
                ' Unlike the other name lookups, an unknown name yields the stream inlet
                ' temperature, not Decimal.MaxValue.
                Return New Temperature(InitialTemperature)
            ElseIf intIndex > marrDivision.Count Then
                Return New Temperature(Decimal.MaxValue)
            End If
            Return GetPreviousDivisionTemperature(intIndex)
        End Function

        ''' <summary>
        ''' Returns the temperature out of the previous stage regarding the current stage given by the parameter.
        ''' <para>If the stage is the first one, the input temperature of the stream is returned.</para>
        ''' </summary>
        ''' <returns>Temperature</returns>
        Public Function GetPreviousDivisionTemperature(ByVal DivisionIndex As Integer) As Temperature
            If DivisionIndex > marrDivision.Count Then Return New Temperature(Decimal.MaxValue)
            Select Case DivisionIndex
                Case 1 ' Input temperature is returned
                    Return New Temperature(mdblInitialTemperature)
                Case 2, 3, 4, 5
                    If UtilModule.IsValidNumber(marrDivision(DivisionIndex - 1).TemperatureOut) Then
                        Return New Temperature(marrDivision.Item(DivisionIndex - 1).TemperatureOut)
                    Else
                        ' An invalid previous outlet gives 0 °C rather than Decimal.MaxValue, so a
                        ' stage after an unset one is computed from 0 °C.
                        Return New Temperature(0, Temperature.Unit.Celsius)
                    End If
                Case Else
                    Return New Temperature(Decimal.MaxValue)
            End Select
        End Function

        ''' <summary>
        ''' Returns the Tmax out of the previous stage regarding the current stage defined by the division name provided as parameter.
        ''' <para>If the stage is the first one, the output temperature of the stream is returned.</para>
        ''' </summary>
        ''' <returns>Temperature</returns>
        Public Function GetPreviousDivisionMaxTemperature(ByVal DivisionName As String) As Temperature

            Dim intIndex As Integer = -1
            For i As Integer = 1 To marrDivision.Count
                If marrDivision.Item(i).Name.Equals(DivisionName) Then
                    intIndex = i
                    Exit For
                End If
            Next
            If intIndex.Equals(-1) Then Return New Temperature(Decimal.MaxValue)
            If intIndex > marrDivision.Count Then Return New Temperature(Decimal.MaxValue)

            Return GetPreviousDivisionMaxTemperature(intIndex)
        End Function

        ''' <summary>
        ''' Returns the Tmax out of the previous stage regarding the current stage given by the parameter.
        ''' <para>If the stage is the first one, the output temperature of the stream is returned.</para>
        ''' </summary>
        ''' <returns>Temperature</returns>
        Public Function GetPreviousDivisionMaxTemperature(ByVal DivisionIndex As Integer) As Temperature
            If DivisionIndex > marrDivision.Count Then Return (New Temperature(Decimal.MaxValue))
            Select Case DivisionIndex
                Case 1
                    ' Stage 1 has no predecessor, so the stream outlet temperature serves as its
                    ' upper limit.
                    Return New Temperature(mdblFinalTemperature)
                Case 2, 3, 4, 5
                    If UtilModule.IsValidNumber(marrDivision(DivisionIndex - 1).MaxTemperature) Then
                        Return New Temperature(marrDivision.Item(DivisionIndex - 1).MaxTemperature)
                    Else
                        ' Same fallback: an invalid previous Tmax becomes 0 °C.
                        Return New Temperature(0, Temperature.Unit.Celsius)
                    End If
                Case Else
                    Return New Temperature(Decimal.MaxValue)
            End Select
        End Function

        ''' <summary>
        ''' Returns the flow rate out of the previous stage regarding the current stage defined by the division name provided as parameter.
        ''' <para>If the stage is the first one, the input flow rate of the stream is returned.</para>
        ''' </summary>
        ''' <param name="DivisionName">Division name</param>
        ''' <returns>MassFlow object</returns>
        Public Function GetPreviousDivisionFlow(ByVal DivisionName As String) As MassFlow
            Dim DivisionIndex As Integer = GetDivisionIndex(DivisionName)
            If DivisionIndex > -1 Then Return GetPreviousDivisionFlow(DivisionIndex) Else Return New MassFlow(Decimal.MaxValue)
        End Function

        ''' <summary>
        ''' Returns the flow rate out of the previous stage regarding the current stage given by the parameter.
        ''' <para>If the stage is the first one, the input flow rate of the stream is returned.</para>
        ''' </summary>
        ''' <returns>MassFlow object</returns>
        Public Function GetPreviousDivisionFlow(ByVal DivisionIndex As Integer) As MassFlow
            If DivisionIndex > marrDivision.Count Then Return New MassFlow(Decimal.MaxValue)
            Select Case DivisionIndex
                Case 1 ' Input flow rate is returned
                    ' Stage 1 takes the stream flow.
                    Return New MassFlow(Flowrate)
                Case 2, 3, 4, 5
                    ' The previous division's flow is returned as stored, with no validity check.
                    Return New MassFlow(marrDivision.Item(DivisionIndex - 1).Flow, MassFlow.Unit.KiloPerSecond)
                Case Else
                    Return New MassFlow(Decimal.MaxValue)
            End Select
        End Function

        ''' <summary>
        ''' Returns the division name of the previous stage of the division defined by the index defined as parameter.
        ''' </summary>
        ''' <returns>String</returns>
        Public Function GetPreviousDivisionName(ByVal DivisionIndex As Integer) As String
            ' Returns an empty string when the stage is 1, is missing, or has no predecessor key.
            If Not marrDivision.ContainsKey(DivisionIndex) Then Return ""
            If DivisionIndex = 1 Then Return ""
            If Not marrDivision.ContainsKey(DivisionIndex - 1) Then Return ""
            Return marrDivision.Item(DivisionIndex - 1).Name
        End Function
        ''' <summary>
        ''' Returns the temperature out of the last division if it exists
        ''' </summary>
        ''' <returns>Temperature</returns>
        Public Function GetLastDivisionPreviousTemperatureOut() As Temperature
            ' Reads the key before the last, Count − 1. With one division, the stream inlet
            ' temperature is returned. With no divisions, the stream outlet temperature is returned.
            If marrDivision.Count > 1 Then
                Return New Temperature(marrDivision.Item(marrDivision.Count - 1).TemperatureOut)
            ElseIf marrDivision.Count = 1 Then
                Return New Temperature(mdblInitialTemperature)
            Else
                Return New Temperature(Me.mdblFinalTemperature)
            End If
        End Function

        ''' <summary>
        ''' Returns the last division index
        ''' </summary>
        ''' <returns>Integer</returns>
        Public Function GetLastDivisionIndex() As Integer
            ' Returns -1 when no key equals Count, for example on an empty list.
            If marrDivision.ContainsKey(marrDivision.Count) Then
                Return marrDivision.Count
            Else
                Return -1
            End If
        End Function

        ''' <summary>
        ''' Returns the heat load of the division defined by the division index provided as parameter.
        ''' </summary>
        ''' <returns>HeatLoad</returns>
        Public Function GetDivisionEnergy(ByVal DivisionIndex As Integer) As UOMItems.HeatLoad
            If DivisionIndex > marrDivision.Count Then Return (New HeatLoad(Decimal.MaxValue))
            Try
                ' Index 0, negative indexes and missing keys return Decimal.MaxValue, and keys
                ' above 5 reach Case Else with the same result.
                If Not marrDivision.ContainsKey(DivisionIndex) Then Return (New HeatLoad(Decimal.MaxValue))
                Dim strName = marrDivision.Item(DivisionIndex).Name
                Dim dblMassFlow As New UOMItems.MassFlow(Decimal.MaxValue)
                Dim dblTInStage As New UOMItems.Temperature(Decimal.MaxValue)
                Select Case DivisionIndex
                    Case 1 'If this is the first stage then Cp(initial Tin-Tout)
                        'If first stage is the Feed Water in a BFW stream then ignore (this is included in utility opportunity)
                        If FluidType = StreamType.enumStreamType.BoilerFeedWater And Parser.ParseHeatRecoveryStep(marrDivision.Item(DivisionIndex).Name) = Parser.enumHeatRecoveryStep.FeedWater Then
                            ' In a BoilerFeedWater stream, a FeedWater stage reports the
                            ' condensate recovery of the whole stream instead of its own m·cp·ΔT.
                            Return CondensateHeatRecovery()
                        Else
                            dblMassFlow = Me.GetDivisionFlow(strName)
                        End If
                        ' A missing stage flow counts as 0 kg/s, giving 0 kW rather than
                        ' Decimal.MaxValue. Stages 2 to 5 do the same below.
                        If Not UnitUtil.IsValidNumber(dblMassFlow) Then dblMassFlow = New MassFlow(0, MassFlow.Unit.KiloPerSecond)
                        Dim dblTOutStage As New UOMItems.Temperature(marrDivision.Item(DivisionIndex).TemperatureOut, Temperature.Unit.Celsius)
                        If Not UnitUtil.IsValidNumber(dblTOutStage) Then
                            Return (New HeatLoad(Decimal.MaxValue))
                        Else
                            ' Example: 5 kg/s, cp 4.18 kJ/kg°C, from a 20 °C inlet to 40 °C gives
                            ' 418 kW.
                            Return (New HeatLoad(dblMassFlow, Me.SpecificHeat, dblTOutStage, Me.mdblInitialTemperature))
                        End If
                    Case 2, 3, 4, 5 'Hypothesis (First hot div is identical to preceeding one. Cold get no impact of condensate. Cold always unique flow. Same with entire stream temperature.
                        'Skip this is first stage is the Feed Water in a BFW stream
                        If FluidType = StreamType.enumStreamType.BoilerFeedWater And Parser.ParseHeatRecoveryStep(marrDivision.Item(DivisionIndex).Name) = Parser.enumHeatRecoveryStep.FeedWater Then
                            Return CondensateHeatRecovery()
                        Else
                            ' Later stages heat from the previous stage outlet, which is 0 °C when
                            ' that outlet is unset.
                            dblTInStage = Me.GetPreviousDivisionTemperature(DivisionIndex)
                            dblMassFlow = GetDivisionFlow(strName)
                        End If
                        Dim dblTOutStage As New UOMItems.Temperature(marrDivision.Item(DivisionIndex).TemperatureOut, Temperature.Unit.Celsius)
                        If Not UnitUtil.IsValidNumber(dblTInStage) Then
                            dblTInStage = New Temperature(Decimal.MaxValue)
                        End If
                        If Not UnitUtil.IsValidNumber(dblMassFlow) Then
                            dblMassFlow = New MassFlow(0, MassFlow.Unit.KiloPerSecond)
                        End If
                        If Not UnitUtil.IsValidNumber(dblTOutStage) Then
                            Return (New HeatLoad(Decimal.MaxValue))
                        End If

                        If Not UnitUtil.AreValidNumbers({dblTInStage, dblTOutStage, Me.SpecificHeat}) Then
                            Return (New HeatLoad(Decimal.MaxValue))
                        End If
                        Return (New HeatLoad(dblMassFlow, Me.SpecificHeat, dblTOutStage, dblTInStage))
                    Case Else
                        Return (New HeatLoad(Decimal.MaxValue))
                End Select
            Catch ex As Exception
                Console.WriteLine(ex.ToString)
                Return (New HeatLoad(Decimal.MaxValue))
            End Try
        End Function

        Public Function GetDivisionEnergy(ByVal DivisionName As String) As UOMItems.HeatLoad
            Dim indexX As Integer = -1
            For X As Integer = 1 To Me.marrDivision.Count
                If marrDivision.Item(X).Name.Equals(DivisionName) Then
                    indexX = X
                    Exit For
                Else
                    Continue For
                End If
            Next
            ' An unknown name leaves index -1, so the result is Decimal.MaxValue.
            Return GetDivisionEnergy(indexX)
        End Function

        ''' <summary>
        ''' Returns the division key of the division name provided as parameter.
        ''' </summary>
        ''' <param name="DivisionName">Division name</param>
        ''' <returns>Integer</returns>
        Public Function GetDivisionIndex(ByVal DivisionName As String) As Integer
            ' Finds the first match among keys 1 to Count. String.Equals compares
            ' case-sensitively, and "" matches a division blanked by DeleteDivision.
            Dim intIndex As Integer = -1
            For i As Integer = 1 To marrDivision.Count
                If marrDivision.Item(i).Name.Equals(DivisionName) Then
                    intIndex = i
                    Exit For
                End If
            Next
            Return intIndex
        End Function

        ''' <summary>
        ''' Copies the stream flow rate into every division whose flow is not locked, feed water excepted.
        ''' </summary>
        Private Sub UpdateDivisionFlowRate()
            Dim decFlow As Decimal = FlowRate.Value(MassFlow.Unit.KiloPerSecond)
            ' Keys are copied to a list first, so the loop can write back into the sorted list
            ' while walking it.
            For Each intKey As Integer In marrDivision.Keys.ToList()
                Dim objDivision As structDivision = marrDivision.Item(intKey)
                ' FlowLocked and FeedWater divisions keep their own flow, and every other stage
                ' takes the stream flow in kg/s.
                If Not objDivision.FlowLocked And Not (Parser.ParseHeatRecoveryStep(objDivision.Name) = Parser.enumHeatRecoveryStep.FeedWater) Then
                    objDivision.Flow = decFlow
                    ' The changed division is stored back under the same key.
                    marrDivision.Item(intKey) = objDivision
                End If
            Next
        End Sub

        ''' <summary>
        ''' Checks that the outlet temperatures of the divisions are consistent with the stream temperatures and their Tmax.
        ''' </summary>
        ''' <returns>Boolean</returns>
        Public Function DivisionsAreValid() As Boolean
            If marrDivision Is Nothing Then Return False
            ' An empty list is invalid. Every calculation that relies on this check returns
            ' Decimal.MaxValue until a division exists.
            If marrDivision.Count < 1 Then Return False
            ' Only keys 1 to 5 are checked; any higher key is ignored.
            For intIndex As Integer = 1 To 5
                If marrDivision.ContainsKey(intIndex) Then
                    If Not (menumFluidType = StreamType.enumStreamType.BoilerFeedWater Or menumFluidType = StreamType.enumStreamType.CombustionAir) Then
                        ' BoilerFeedWater and CombustionAir are exempt from the stream-range
                        ' rules. For every other type, each stage outlet must lie between the
                        ' stream inlet and outlet, compared at one decimal.
                        If Round(marrDivision.Item(intIndex).TemperatureOut, 1) > mdblFinalTemperature.Value(Temperature.Unit.Celsius, 1) Then Return False
                        If Round(marrDivision.Item(intIndex).TemperatureOut, 1) < mdblInitialTemperature.Value(Temperature.Unit.Celsius, 1) Then Return False
                        ' Later stages are compared with stage 1, not with the stage just before
                        ' them. They may not end below the stage 1 outlet.
                        If intIndex > 1 AndAlso Round(marrDivision.Item(intIndex).TemperatureOut, 1) < Round(marrDivision.Item(1).TemperatureOut, 1) Then Return False
                    End If
                    If Not (Parser.ParseHeatRecoveryStep(marrDivision.Item(intIndex).Name) = Parser.enumHeatRecoveryStep.HotUtility) And Not (Parser.ParseHeatRecoveryStep(marrDivision.Item(intIndex).Name) = Parser.enumHeatRecoveryStep.OtherHeatRecovery) Then
                        ' HotUtility and OtherHeatRecovery stages may exceed their Tmax.
                        ' Math.Round on Decimal rounds halves to even, so 80.05 becomes 80.0 and
                        ' passes against a Tmax of 80.0.
                        If Round(marrDivision.Item(intIndex).TemperatureOut, 1) > Round(marrDivision.Item(intIndex).MaxTemperature, 1) Then Return False
                    End If
                End If
            Next
            Return True
        End Function

        ''' <summary>
        ''' Removes the SubDivision defined by the name provided as parameter.
        ''' </summary>
        ''' <param name="Name">Division Name</param>
        ''' <remarks>Removes the Division defined by the name provided as parameter.</remarks>
        Public Sub DeleteDivision(ByVal Name As String)

            For Each intKey As Integer In marrDivision.Keys
                If marrDivision.Item(intKey).Name.Equals(Name) Then
                    DeleteDivision(intKey)
                    ' Stops at the first match, so only one division with that name is blanked.
                    Exit Sub
                End If
            Next
        End Sub

        ''' <summary>
        ''' Removes the SubDivision defined by the key provided as parameter.
        ''' </summary>
        ''' <param name="Key">Division Key</param>
        ''' <remarks>Modified Name to Empty String and Modified Flows to 0.0 the structDivision object</remarks>
        Public Sub DeleteDivision(ByVal Key As Integer)
            Dim objDivision As New structDivision
            ' The key is kept and only blanked, so later stages keep their stage numbers.
            objDivision.Name = ""
            objDivision.Flow = Nothing
            marrDivision.Item(Key) = objDivision
        End Sub

#End Region

#Region "Utils"

        Public Overrides Function GetHashCode() As Integer
            GetHashCode = MyBase.GetHashCode
            GetHashCode = CInt(GetHashCode + mboolModuleGlobalChecked.GetHashCode * 59) Mod Integer.MaxValue
            GetHashCode = GetHashCode Xor marrDivision.GetHashCode
            GetHashCode = GetHashCode Xor mstrComment.GetHashCode
            GetHashCode = GetHashCode Xor mintFluid.GetHashCode
            GetHashCode = GetHashCode Xor menumFluidType.GetHashCode
            GetHashCode = GetHashCode Xor mdblDuty.GetHashCode
            GetHashCode = GetHashCode Xor mdblFinalTemperature.GetHashCode
            GetHashCode = GetHashCode Xor mdblFlowRate.GetHashCode
            GetHashCode = GetHashCode Xor mdblInitialTemperature.GetHashCode
            GetHashCode = GetHashCode Xor mdblSpecificHeat.GetHashCode
            GetHashCode = GetHashCode Xor mdblSteamPressure.GetHashCode
            GetHashCode = GetHashCode Xor mdblTemperatureContribution.GetHashCode
            GetHashCode = GetHashCode Xor mstrExchangerName.GetHashCode
            GetHashCode = GetHashCode Xor mstrID.GetHashCode
            GetHashCode = GetHashCode Xor GetString(STR_STEAM).GetHashCode
        End Function

        ''' <summary>
        ''' Declared Shadows, not Overrides, so only calls made through a ProcessStream reference
        ''' return this text. Temperatures are shown in °C with one decimal.
        ''' </summary>
        Public Shadows Function ToString() As String
            Return ("[Stream] " & Name & ": " & GetString(STR_INIT_TEMP_UPPER) & "=" & Me.mdblInitialTemperature.Value(Temperature.Unit.Celsius).ToString("N1") & " " & GetString(STR_FINAL_TEMP_UPPER) & "=" & Me.mdblFinalTemperature.Value(Temperature.Unit.Celsius).ToString("N1") & ", " & GetString(STR_DUTY) & "=" & Me.Duty.ToString)
        End Function
#End Region

        ''' <summary>
        ''' Check if all divisions are defined prior to the one define by the parameter.
        ''' </summary>
        ''' <param name="ActualStageIndex">index of the stage requiring predecessors validation.</param>
        ''' <returns>Boolean</returns>
        Public Function AllPreviousDivisionsValid(ByVal ActualStageIndex As Integer) As Boolean
            ' Stage 1 needs no predecessors and passes before the stream temperatures are even
            ' checked.
            If Not marrDivision.ContainsKey(ActualStageIndex) Then Return False
            If ActualStageIndex = 1 Then Return True
            Dim intActualStage As Integer = ActualStageIndex - 1
            If Not UnitUtil.AreValidNumbers({mdblInitialTemperature, mdblFinalTemperature}) Then Return False
            ' Verify that the divisions before have outlet temp > inlet and that Tout < Tin
            While marrDivision.ContainsKey(intActualStage)
                ' The walk goes back from the previous stage until a key is missing, and a gap
                ' ends the check as passed.
                Dim enumPreviousHeatRecoveryStep = Parser.ParseHeatRecoveryStep(marrDivision.Item(intActualStage).Name)
                If enumPreviousHeatRecoveryStep = Parser.enumHeatRecoveryStep.OtherHeatRecovery Then
                    ' An OtherHeatRecovery stage needs a valid outlet no higher than the stream
                    ' outlet. Any other stage needs a valid Tmax and an outlet between its inlet
                    ' and Tmax.
                    If Not UtilModule.IsValidNumber(marrDivision.Item(intActualStage).TemperatureOut) Then Return False
                    If marrDivision.Item(intActualStage).TemperatureOut > mdblFinalTemperature.Value(Temperature.Unit.Celsius) Then Return False
                Else
                    If Not UtilModule.IsValidNumber(marrDivision.Item(intActualStage).MaxTemperature) Then Return False
                    If Not IsDivisionToutValid(intActualStage) Then Return False
                End If
                intActualStage -= 1
            End While
            Return True
        End Function

        Private Function IsDivisionToutValid(ByVal DivisionIndex As Integer) As Boolean
            If Not marrDivision.ContainsKey(DivisionIndex) Then Return False
            If Not UtilModule.AreValidNumbers({marrDivision.Item(DivisionIndex).TemperatureOut, marrDivision.Item(DivisionIndex).MaxTemperature}) Then Return False
            ' Compared at one decimal: the outlet may not be above Tmax or below the previous
            ' stage outlet.
            If Round(marrDivision.Item(DivisionIndex).TemperatureOut, 1) > Round(marrDivision.Item(DivisionIndex).MaxTemperature, 1) Then Return False
            If Round(marrDivision.Item(DivisionIndex).TemperatureOut, 1) < GetPreviousDivisionTemperature(DivisionIndex).Value(Temperature.Unit.Celsius, 1) Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Fills the stream object with the information from the exchanger object for the current stage provided by the user.
        ''' </summary>
        Public Sub UpdateStream(ByVal Info As HeatExchanger.structExchanger, ByVal IsHotStream As Boolean, ByVal DefaultUnits As SerializableSortedList(Of UOMItems.enumUnitType, UOMItems.AUnit))
            ' A record equal to Nothing leaves the stream unchanged.
            If Info.Equals(Nothing) Then Return
            If IsHotStream Then
                Name = Info.HotStreamName
                ' Values are read in the units held by DefaultUnits, which must have entries for
                ' Temperature, DeltaTemperature, MassFlow, SpecificHeat and HeatLoad.
                mdblInitialTemperature = New Temperature(Info.HotInitialTemperature, DefaultUnits(UOMItems.enumUnitType.Temperature))
                mdblFinalTemperature = New Temperature(Info.HotFinalTemperature, DefaultUnits(UOMItems.enumUnitType.Temperature))
                mdblTemperatureContribution = New DeltaTemperature(Info.HotDTMin, DefaultUnits(UOMItems.enumUnitType.DeltaTemperature))
                menumFluidType = Info.HotFluidType
                ' Set on the field, not through FlowRate, so division flows are not updated.
                ' Divisions and steam pressure stay as they were.
                mdblFlowRate = New MassFlow(Info.HotFlowrate, DefaultUnits(UOMItems.enumUnitType.MassFlow))
                mdblSpecificHeat = New SpecificHeat(Info.HotCp, DefaultUnits(UOMItems.enumUnitType.SpecificHeat))
            Else
                Name = Info.ColdStreamName
                mdblInitialTemperature = New Temperature(Info.ColdInitialTemperature, DefaultUnits(UOMItems.enumUnitType.Temperature))
                mdblFinalTemperature = New Temperature(Info.ColdFinalTemperature, DefaultUnits(UOMItems.enumUnitType.Temperature))
                mdblTemperatureContribution = New DeltaTemperature(Info.ColdDTMin, DefaultUnits(UOMItems.enumUnitType.DeltaTemperature))
                menumFluidType = Info.ColdFluidType
                mdblFlowRate = New MassFlow(Info.ColdFlowrate, DefaultUnits(UOMItems.enumUnitType.MassFlow))
                mdblSpecificHeat = New SpecificHeat(Info.ColdCp, DefaultUnits(UOMItems.enumUnitType.SpecificHeat))
            End If
            mboolModuleGlobalChecked = Info.Selected
            mstrExchangerName = Info.ExchangerName
            mdblDuty = New HeatLoad(Info.Duty, DefaultUnits(UOMItems.enumUnitType.HeatLoad))
            mboolIsExtractedStream = Info.IsExtractedExchanger
        End Sub

        ''' <summary>
        ''' Returns True if the Divisions array contains the variation name defined as parameter, False otherwise.
        ''' </summary>
        ''' <returns>Boolean</returns>
        Public Function ContainDivisionName(ByVal Name As String) As Boolean
            For Each strEntry As structDivision In marrDivision
                If strEntry.Name.Equals(Name) Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' Renames a variation inside from the variation arrays
        ''' </summary>
        ''' <param name="OldName">Old Name</param>
        ''' <param name="NewName">New Name</param>
        Public Sub RenameDivision(ByVal OldName As String, ByVal NewName As String)
            'Verification if name exist already (avoid duplicate or empty name) - Done at the interface level
            If ContainDivisionName(OldName) Then
                If GetDivisionIndex(OldName).Equals(-1) Then Exit Sub
            Else
                Exit Sub
            End If
        End Sub

#Region "Precision"
        ''' <summary>
        ''' Returns the Decimal Precision
        ''' </summary>
        ''' <param name="InputType">Specify the specific input to be process</param>
        ''' <returns>Integer</returns>
        Public Shared Function GetDecimalPrecision(ByVal InputType As enumProcessStream) As Integer
            ' Gives the number of decimals shown for each field. Fields not listed, including the
            ' first and fifth division duties, get 0.
            Select Case InputType
                Case enumProcessStream.InitialTemperature
                    Return 1
                Case enumProcessStream.FinalTemperature
                    Return 1
                Case enumProcessStream.FlowRate
                    Return 1
                Case enumProcessStream.SpecificHeat
                    Return 2
                Case enumProcessStream.Duty
                    Return 1
                Case enumProcessStream.TemperatureContribution
                    Return 1
                Case enumProcessStream.HeatRate
                    Return 2

                    'Temperature Fields
                Case enumProcessStream.Division1Tout, enumProcessStream.Division2Tout, enumProcessStream.Division3Tout, _
                     enumProcessStream.Division4Tout, enumProcessStream.Division5Tout, enumProcessStream.DivisionTout
                    Return 1
                Case enumProcessStream.Division1TMax, enumProcessStream.Division2TMax, enumProcessStream.Division3TMax, _
                     enumProcessStream.Division4TMax, enumProcessStream.Division5TMax, enumProcessStream.DivisionTMax
                    Return 1
                Case enumProcessStream.SteamPressure, enumProcessStream.Division2Duty, _
                     enumProcessStream.Division3Duty, enumProcessStream.Division4Duty, enumProcessStream.DivisionDuty
                    Return 0
                Case Else
                    Return 0
            End Select
        End Function

#End Region

        Public Function IsFieldVisible(ByVal Field As enumProcessStream) As Boolean
            Select Case Field
                Case enumProcessStream.HeatRecoveryFromCondensateReturn
                    ' The condensate recovery field shows only for BoilerFeedWater, and every
                    ' other field is always visible.
                    If Not Me.menumFluidType = StreamType.enumStreamType.BoilerFeedWater Then return False
            End Select

            Return true
        End Function

        Public Overrides Function Clone() As Object
            ' Goes through the copy constructor with divisions included, so the clone gets its own
            ' unit objects and division list.
            Return New ProcessStream(Me)
        End Function

        Public Function ValidateEquipment(NameSuffix As String, Optional ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IValidateEquipment.ValidateEquipment

            ' Items go onto the caller's stack when one is given, so several streams can report
            ' into one stack.
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)
            Dim blnIsValid As Boolean = True

            Dim bDivisionIsModifed As Boolean = False
            ' bDivisionIsModifed records that the condensate rule at the end is met: either no
            ' condensate return, or a FeedWater stage seen in the loop.
            If mdecCondensateReturn <= 0 Then bDivisionIsModifed = True

            Dim lowerBound As Decimal = Decimal.MaxValue, upperBound As Decimal = Decimal.MaxValue '_0_ (0 K = -273.15 °C)

            ' CombustionAir streams skip this and every stream-level range check below.
            If FluidType <> StreamType.enumStreamType.CombustionAir Then
                If UnitUtil.IsValidNumber(Me.InitialTemperature) Then
                    ' -27315.00 / 100 = -273.15 °C, absolute zero, is the lowest accepted inlet
                    ' temperature; the highest is 5000 °C.
                    lowerBound = -27315.00# / 100.0
                    upperBound = 5000.0#
                    If Me.InitialTemperature.Value(Temperature.Unit.Celsius) < lowerBound _
                    Or Me.InitialTemperature.Value(Temperature.Unit.Celsius) > upperBound Then
                        ErrorStack.Push(New ValidationItem(Name & NameSuffix, _
                                                           GetString(STR_INIT_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATON) & _
                                                           UtilModule.FormatNumber(lowerBound, 2) & GetString(994) & UtilModule.FormatNumber(upperBound, 0) & ").", _
                                                           enumSeverity.Errors, 1, BaseEquipmentType.NONE))
                        blnIsValid = False
                    End If
                Else
                    'set the initial temperature for the stream as invalid
                    ErrorStack.Push(New ValidationItem(Name & NameSuffix, GetString(STR_INIT_TEMP_IS_INVALIDE), enumSeverity.Errors, 1, BaseEquipmentType.NONE))
                    blnIsValid = False
                End If
            End If
            If FluidType <> StreamType.enumStreamType.CombustionAir Then
                If UnitUtil.IsValidNumber(Me.FinalTemperature) Then
                    ' The outlet range is checked only when the inlet passed, so a bad inlet does
                    ' not also produce an outlet range error.
                    If blnIsValid Then
                        ' The outlet must be at least 0 °C, a tighter lower bound than the
                        ' inlet's.
                        lowerBound = 0.0#
                        upperBound = 5000.0#
                        If Me.FinalTemperature.Value(Temperature.Unit.Celsius) < lowerBound _
                        Or Me.FinalTemperature.Value(Temperature.Unit.Celsius) > upperBound Then
                            ErrorStack.Push(New ValidationItem(Name & NameSuffix, _
                                                               GetString(STR_FINAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATON) & _
                                                               UtilModule.FormatNumber(lowerBound, 0) & GetString(994) & UtilModule.FormatNumber(upperBound, 0) & ").", _
                                                               enumSeverity.Errors, 2, BaseEquipmentType.NONE))
                            blnIsValid = False
                        ElseIf Me.FinalTemperature < Me.InitialTemperature Then
                            ErrorStack.Push(New ValidationItem(Name & NameSuffix, GetString(STR_FINAL_TEMP_MUST_BE_LOWER_THAN_INIT_TEMP), enumSeverity.Errors, 2, BaseEquipmentType.NONE))
                            blnIsValid = False
                        End If
                    End If
                Else
                    'set the final temperature for the stream as invalid
                    ErrorStack.Push(New ValidationItem(Name & NameSuffix, GetString(STR_FINAL_TEMP_IS_INVALIDE), enumSeverity.Errors, 2, BaseEquipmentType.NONE))
                    blnIsValid = False
                End If
            End If
            If FluidType <> StreamType.enumStreamType.CombustionAir Then
                If UnitUtil.IsValidNumber(Me.FlowRate) Then
                    lowerBound = 0.0#
                    upperBound = 5000.0#

                    If Me.FlowRate.Value(MassFlow.Unit.KiloPerSecond) < lowerBound _
                    Or Me.FlowRate.Value(MassFlow.Unit.KiloPerSecond) > upperBound Then
                        ' Flow, steam pressure and specific heat errors are pushed without
                        ' clearing blnIsValid. They neither change IsValid nor stop the division
                        ' checks.
                        ErrorStack.Push(New ValidationItem(Name & NameSuffix, _
                                                           GetString(STR_FLOW_RATE_OUTSIDE_EXPECTED_RANGE_OF_OPERATON) & _
                                                           UtilModule.FormatNumber(lowerBound, 0) & GetString(994) & UtilModule.FormatNumber(upperBound, 0) & ").", _
                                                           enumSeverity.Errors, 3, BaseEquipmentType.NONE))

                    End If
                Else
                    'set the flow of the stream as invalid
                    ErrorStack.Push(New ValidationItem(Name & NameSuffix, GetString(STR_FLOW_INVALID), enumSeverity.Errors, 3, BaseEquipmentType.NONE))
                End If
            End If
            If FluidType <> StreamType.enumStreamType.CombustionAir Then
                If UtilModule.IsValidNumber(Me.SteamPressure) Then
                    lowerBound = 0.0#
                    upperBound = 5000.0#
                    If Me.SteamPressure < lowerBound Or Me.SteamPressure > upperBound Then
                        ErrorStack.Push(New ValidationItem(Name & NameSuffix, _
                                                           GetString(STR_STEAM_PRESSURE_OUTSIDE_EXPECTED_RANGE_OF_OPERATON) & _
                                                           UtilModule.FormatNumber(lowerBound, 0) & GetString(994) & UtilModule.FormatNumber(upperBound, 0) & ").", _
                                                           enumSeverity.Errors, 23, BaseEquipmentType.NONE))

                    End If
                Else
                    ErrorStack.Push(New ValidationItem(Name & NameSuffix, GetString(STR_STEAM_PRESSURE_IS_INVALID), enumSeverity.Errors, 23, BaseEquipmentType.NONE))
                End If
            End If
            If FluidType <> StreamType.enumStreamType.CombustionAir Then
                If UnitUtil.IsValidNumber(Me.SpecificHeat) Then
                    lowerBound = 0.0#
                    upperBound = 5000.0#
                    If Me.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) < lowerBound _
                    Or Me.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) > upperBound Then
                        ErrorStack.Push(New ValidationItem(Name & NameSuffix, _
                                                           GetString(STR_SPECIFIC_HEAT_OUTSIDE_EXPECTED_RANGE_OF_OPERATON) & _
                                                           UtilModule.FormatNumber(lowerBound, 0) & GetString(994) & UtilModule.FormatNumber(upperBound, 0) & ").", _
                                                           enumSeverity.Errors, 6, BaseEquipmentType.NONE))
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(Name & NameSuffix, GetString(STR_SPECIFIC_HEAT_IS_INVALID), enumSeverity.Errors, 6, BaseEquipmentType.NONE))
                End If
            End If

            If Me.marrDivision.Count > 0 Then
                Dim intLen As Integer = Me.marrDivision.Count

                For iIndex As Integer = 1 To intLen

                    ' HotUtility stages are never checked.
                    If Parser.ParseHeatRecoveryStep(Me.marrDivision.Item(iIndex).Name) <> Parser.enumHeatRecoveryStep.HotUtility Then

                        'If the stream is valid, we review the list of divisions
                        If blnIsValid Then
                            'If stream is a process, the checking is done for all the divisions
                            If Not (Parser.ParseHeatRecoveryStep(Me.marrDivision.Item(iIndex).Name) = Parser.enumHeatRecoveryStep.FeedWater) Then
                                ' Divisions are checked only while the stream is still valid, and
                                ' the rules form one ElseIf chain. So at most one stage error is
                                ' reported, and the stages after it go unchecked.
                                If String.IsNullOrEmpty(Me.marrDivision.Item(iIndex).Name) Then

                                    'if the division is invalide (no name...)
                                    ErrorStack.Push(New ValidationItem(Name & NameSuffix, GetString(STR_YOU_HAVE_SELECT_EQUIPMENT_TO_HEAT_THE_STREAM_AT_STAGE_NO) & iIndex.ToString & ".", enumSeverity.Errors, ParseDivisionNameToEnum(iIndex), BaseEquipmentType.NONE))
                                    blnIsValid = False
                                ElseIf UtilModule.IsValidNumber(Me.marrDivision.Item(iIndex).TemperatureOut) And UnitUtil.IsValidNumber(Me.mdblInitialTemperature) AndAlso Me.marrDivision.Item(iIndex).TemperatureOut < Me.InitialTemperature.Value(Temperature.Unit.Celsius) Then

                                    'if the tout of a stage is nit between the tin and tout of a stream 
                                    ErrorStack.Push(New ValidationItem(Name & NameSuffix, GetString(STR_TEMP_OUT_FOR_THE_STAGE_NO) & iIndex.ToString & GetString(STR_SHOULD_BE_BETWEEN_THE_TIN_AND_TOUT_OF_THE_STREAM), enumSeverity.Errors, ParseDivisionToutToEnum(iIndex), BaseEquipmentType.NONE))
                                    blnIsValid = False
                                ElseIf UtilModule.IsValidNumber(Me.marrDivision.Item(iIndex).TemperatureOut) And UnitUtil.IsValidNumber(Me.mdblFinalTemperature) AndAlso Me.marrDivision.Item(iIndex).TemperatureOut > Me.FinalTemperature.Value(Temperature.Unit.Celsius) Then
                                    'if the tout of a stage is nit between the tin and tout of a stream 
                                    ErrorStack.Push(New ValidationItem(Name & NameSuffix, GetString(STR_TEMP_OUT_FOR_THE_STAGE_NO) & iIndex.ToString & GetString(STR_SHOULD_BE_BETWEEN_THE_TIN_AND_TOUT_OF_THE_STREAM), enumSeverity.Errors, ParseDivisionToutToEnum(iIndex), BaseEquipmentType.NONE))
                                    blnIsValid = False
                                ElseIf UtilModule.IsValidNumber(Me.marrDivision.Item(iIndex).TemperatureOut) And UnitUtil.IsValidNumber(Me.GetPreviousDivisionTemperature(iIndex)) AndAlso Me.marrDivision.Item(iIndex).TemperatureOut < Me.GetPreviousDivisionTemperature(iIndex).Value(Temperature.Unit.Celsius) Then
                                    'if the tout of a stage is nit higher than the previous divison temperature
                                    ErrorStack.Push(New ValidationItem(Name & NameSuffix, GetString(STR_TEMP_OUT_FOR_THE_STAGE_NO) & iIndex.ToString & GetString(STR_MUST_BE_HIGHER_THAN) & UtilModule.FormatNumber(Me.GetPreviousDivisionTemperature(iIndex).Value(Temperature.Unit.Celsius), 2) & Temperature.Unit.Celsius.Symbol, enumSeverity.Errors, ParseDivisionToutToEnum(iIndex), BaseEquipmentType.NONE))
                                    blnIsValid = False
                                ElseIf (UtilModule.AreValidNumbers({Me.marrDivision.Item(iIndex).TemperatureOut, Me.marrDivision.Item(iIndex).MaxTemperature}) AndAlso Round(Me.marrDivision.Item(iIndex).TemperatureOut, 1) > Round(Me.marrDivision.Item(iIndex).MaxTemperature, 1)) _
                                    And (Parser.ParseHeatRecoveryStep(Me.marrDivision.Item(iIndex).Name) <> Parser.enumHeatRecoveryStep.OtherHeatRecovery) _
                                    And Not Me.marrDivision.Item(iIndex).UseNTUMethod Then 'if the tout of a stage is nit between the tin and tout of a stream
                                    ' The Tmax rule is waived for OtherHeatRecovery stages and for
                                    ' stages with UseNTUMethod set, and it is compared at one
                                    ' decimal.
                                    ErrorStack.Push(New ValidationItem(Name & NameSuffix, GetString(STR_TEMP_OUT_FOR_THE_STAGE_NO) & iIndex.ToString & GetString(STR_MUST_BE_LOWER_THAN_MAX_TEMP_OF_THIS_STAGE) & UtilModule.FormatNumber(Me.marrDivision.Item(iIndex).MaxTemperature, 2) & "C).", enumSeverity.Errors, ParseDivisionToutToEnum(iIndex), BaseEquipmentType.NONE))
                                    blnIsValid = False
                                End If
                            Else
                                ' FeedWater stages only need a valid flow; their temperatures are
                                ' not checked here. Reaching this line marks the condensate rule
                                ' as met.
                                bDivisionIsModifed = True

                                'If stream is a Utility, only the first stage is checked, provided its a feedwater (exchanger derived)
                                If Not UtilModule.IsValidNumber(Me.marrDivision.Item(iIndex).Flow) Then
                                    ErrorStack.Push(New ValidationItem(Name & NameSuffix, GetString(STR_FLOW_RATE_FOR_THE_STAGE_NO) & iIndex.ToString & GetString(STR_NOT_VALID_PROBABLY_BECAUSE_FEED_WATER_NOT_LINKED_WITH_ANY_BOILER_OR_DEAERATOR), enumSeverity.Errors, ParseDivisionNameToEnum(iIndex), BaseEquipmentType.NONE))
                                    blnIsValid = False
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' A BoilerFeedWater stream with a positive condensate return must have a FeedWater
            ' stage that was reached while the stream was still valid. Otherwise this error is
            ' added.
            If menumFluidType = StreamType.enumStreamType.BoilerFeedWater And Not bDivisionIsModifed And mdecCondensateReturn > 0 Then
                ErrorStack.Push(New ValidationItem(Name & NameSuffix, GetString(STR_FEEDWATER_STREAM_DOES_NOT_MIX_WITH_CONDENSATE), enumSeverity.Errors, -1, BaseEquipmentType.NONE))
                blnIsValid = False
            End If

            Me.IsValid = blnIsValid
            ' The summary item is pushed last, so it is the first one a caller pops.
            ErrorStack.Push(New ValidationItem(Name & NameSuffix, BaseEquipmentType.NONE))
            Return ErrorStack
        End Function

        Private Function ParseDivisionToutToEnum(ByVal DivisionIndex As Integer) As enumProcessStream
            Select Case DivisionIndex
                Case 1
                    Return enumProcessStream.Division1Tout
                Case 2
                    Return enumProcessStream.Division2Tout
                Case 3
                    Return enumProcessStream.Division3Tout
                Case 4
                    Return enumProcessStream.Division4Tout
                Case 5
                    Return enumProcessStream.Division5Tout
                Case Else
                    Return enumProcessStream.None
            End Select
        End Function

        Private Function ParseDivisionNameToEnum(ByVal DivisionIndex As Integer) As enumProcessStream
            Select Case DivisionIndex
                Case 1
                    Return enumProcessStream.Division1Name
                Case 2
                    Return enumProcessStream.Division2Name
                Case 3
                    Return enumProcessStream.Division3Name
                Case 4
                    Return enumProcessStream.Division4Name
                Case 5
                    Return enumProcessStream.Division5Name
                Case Else
                    Return enumProcessStream.None
            End Select
        End Function

#End Region

    End Class

End Namespace
