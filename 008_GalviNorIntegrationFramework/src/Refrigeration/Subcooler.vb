' Models a subcooler in a refrigeration system. It holds a few inputs: a temperature difference,
' an assumed final refrigerant temperature, the name of the process stream it exchanges with, and
' NTU settings. Beside them sits one SubcoolerResults object that holds the computed values. The
' stored result properties all read and write through that object: getters fall back to -1, or a
' measure of -1, when it is absent, and setters create it on first write. Cp and LMTD are
' calculated from the stored temperatures, pressure and refrigerant type on each read. A
' Subcoolers list copies its members one by one and builds a combined hash.
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery

Namespace Refrigeration

    ''' <summary>
    ''' Represents a Subcooler on the refrigeration cycle, placed between the condenser and expansion valves.
    ''' </summary>
    <Serializable()> _
    Public Class Subcooler
        Inherits Refrigeration.RefrigerationEquipment
        Implements IHeatRecoveryEquipmentResults

        ''' <summary>
        ''' Input temperature difference; InitializeSubcooler sets it to 5 °C, AreInputValid checks
        ''' it and Equals compares it.
        ''' </summary>
        Private mdblDeltaTHX As Units.DeltaTemperature
        ''' <summary>
        ''' Input refrigerant temperature; InitializeSubcooler sets it to 10 °C and AreInputValid
        ''' checks it alongside the temperature difference.
        ''' </summary>
        Private mdblAssumeFinalRefrigerantTemperature As Units.Temperature

        ''' <summary>
        ''' Starts as an empty string, and the StreamName setter turns Nothing into "", so
        ''' GetHashCode can call GetHashCode on it without a null test.
        ''' </summary>
        Private mstrStreamName As String = ""
        Private mobjNTUCalculator As NTUCalculator = Nothing
        ''' <summary>
        ''' While True, IsFieldVisible hides the MinimumTemperatureApproach field.
        ''' </summary>
        Private mboolUseNTUMethod As Boolean = False
        ''' <summary>
        ''' Holds every computed value the result properties expose. It stays Nothing until the
        ''' SubcoolerResults setter or any result setter supplies one; while Nothing, the getters
        ''' return -1 sentinels. Equals does not compare it.
        ''' </summary>
        Private mobjSubcoolerResults As Refrigeration.SubcoolerResults = Nothing

#Region "Properties"

        Public Property DeltaTHX() As Units.DeltaTemperature
            Get
                Return mdblDeltaTHX
            End Get
            Set(ByVal Value As Units.DeltaTemperature)
                mdblDeltaTHX = Value
            End Set
        End Property

        Public Property AssumeFinalRefrigerantTemperature() As Units.Temperature
            Get
                Return mdblAssumeFinalRefrigerantTemperature
            End Get
            Set(ByVal Value As Units.Temperature)
                mdblAssumeFinalRefrigerantTemperature = Value
            End Set
        End Property

        ''' <summary>
        ''' Implements IHeatRecoveryEquipment.StreamName; the copy constructor copies it only when
        ''' CopyReferences is True.
        ''' </summary>
        Public Property StreamName() As String Implements HeatExchange.HeatRecovery.IHeatRecoveryEquipment.StreamName
            Get
                Return mstrStreamName
            End Get
            Set(ByVal Value As String)
                ' Maps Nothing to an empty string so the field never holds Nothing.
                If Value Is Nothing Then Value = ""
                mstrStreamName = Value
            End Set
        End Property

        Public Property NTUCalculator() As NTUCalculator Implements INTUEquipment.NTUCalculator
            Get
                Return mobjNTUCalculator
            End Get
            Set(ByVal Value As NTUCalculator)
                mobjNTUCalculator = Value
            End Set
        End Property

        Public Property UseNTUMethod() As Boolean Implements INTUEquipment.UseNTUMethod
            Get
                Return mboolUseNTUMethod
            End Get
            Set(ByVal Value As Boolean)
                mboolUseNTUMethod = Value
            End Set
        End Property
#End Region

#Region "Results"

        ''' <summary>
        ''' Replaces the whole results object; the individual result properties below all act on
        ''' whichever object is held here.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Property SubcoolerResults() As Refrigeration.SubcoolerResults
            Get
                Return mobjSubcoolerResults
            End Get
            Set(ByVal value As Refrigeration.SubcoolerResults)
                mobjSubcoolerResults = value
            End Set
        End Property

        ''' <summary>
        ''' Interface outlet temperature. Unlike most result properties it carries no XmlIgnore, so
        ''' XmlSerializer writes it, and reading it back runs the setter, which creates a results
        ''' object. The setter stores the value converted to Celsius.
        ''' </summary>
        Public Property Tout() As Units.Temperature Implements HeatExchange.HeatRecovery.IHeatRecoveryExchanger.Tout
            Get
                If mobjSubcoolerResults IsNot Nothing Then
                    Return New Units.Temperature(mobjSubcoolerResults.Tout)
                Else
                    ' A measure of -1 marks that no results exist yet; the other getters use the
                    ' same sentinel in Decimal or measure form.
                    Return New Units.Temperature(-1)
                End If
            End Get
            Set(ByVal value As Units.Temperature)
                ' Setters create the results object on first write, so assigning any one result
                ' makes the other result getters read from that new object rather than return -1.
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New Refrigeration.SubcoolerResults()
                mobjSubcoolerResults.Tout = value.Value(Units.Temperature.Unit.Celsius)
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property ToutStream() As Decimal
            Get
                If mobjSubcoolerResults IsNot Nothing Then
                    Return mobjSubcoolerResults.ToutStream
                Else
                    Return -1
                End If
            End Get
            Set(ByVal value As Decimal)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New Refrigeration.SubcoolerResults()
                mobjSubcoolerResults.ToutStream = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property Tin() As Decimal
            Get
                If mobjSubcoolerResults IsNot Nothing Then
                    Return mobjSubcoolerResults.Tin
                Else
                    Return -1
                End If
            End Get
            Set(ByVal value As Decimal)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New Refrigeration.SubcoolerResults()
                mobjSubcoolerResults.Tin = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property TinStream() As Decimal
            Get
                If mobjSubcoolerResults IsNot Nothing Then
                    Return mobjSubcoolerResults.TinStream
                Else
                    Return -1
                End If
            End Get
            Set(ByVal value As Decimal)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New Refrigeration.SubcoolerResults()
                mobjSubcoolerResults.TinStream = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property HeatRecovery() As Units.HeatLoad Implements IHeatRecoveryEquipmentResults.HeatRecovery
            Get
                If mobjSubcoolerResults IsNot Nothing Then
                    Return mobjSubcoolerResults.Energy
                Else
                    Return New Units.HeatLoad(-1)
                End If
            End Get
            Set(ByVal value As Units.HeatLoad)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New Refrigeration.SubcoolerResults()
                mobjSubcoolerResults.Energy = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property EnergyPotential() As Units.HeatLoad
            Get
                If mobjSubcoolerResults IsNot Nothing Then
                    Return mobjSubcoolerResults.EnergyPotential
                Else
                    Return New Units.HeatLoad(-1)
                End If
            End Get
            Set(ByVal value As Units.HeatLoad)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New Refrigeration.SubcoolerResults()
                mobjSubcoolerResults.EnergyPotential = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Private Property TemperatureIn() As Units.Temperature Implements IHeatRecoveryExchanger.Tin
            Get
                If mobjSubcoolerResults IsNot Nothing Then
                    Return New Units.Temperature(mobjSubcoolerResults.RefrigerantInitialTemp, Units.Temperature.Unit.Celsius)
                Else
                    Return New Units.Temperature(-1)
                End If
            End Get
            Set(ByVal value As Units.Temperature)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New Refrigeration.SubcoolerResults()
                mobjSubcoolerResults.RefrigerantInitialTemp = value.Value(Units.Temperature.Unit.Celsius)
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property FlashGasRC() As Decimal
            Get
                ' The stored value is a fraction and the getter scales it to a percentage, e.g.
                ' 0.08 reads as 8. A stored number that fails IsValidNumber also yields -1.
                If mobjSubcoolerResults IsNot Nothing AndAlso IsValidNumber(mobjSubcoolerResults.FlashGasRC) Then
                    Return mobjSubcoolerResults.FlashGasRC * 100
                Else
                    Return -1
                End If
            End Get
            Set(ByVal value As Decimal)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New Refrigeration.SubcoolerResults()
                mobjSubcoolerResults.FlashGasRC = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property FlashGasSC() As Decimal
            Get
                ' Same fraction-to-percent scaling and -1 fallback as FlashGasRC.
                If mobjSubcoolerResults IsNot Nothing AndAlso IsValidNumber(mobjSubcoolerResults.FlashGasSC) Then
                    Return mobjSubcoolerResults.FlashGasSC * 100
                Else
                    Return -1
                End If
            End Get
            Set(ByVal value As Decimal)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New Refrigeration.SubcoolerResults()
                mobjSubcoolerResults.FlashGasSC = value
            End Set
        End Property


        <System.Xml.Serialization.XmlIgnore()> _
        Public Property Flowrate() As Decimal Implements HeatExchange.HeatRecovery.IHeatRecoveryExchanger.Flowrate
            Get
                If mobjSubcoolerResults IsNot Nothing Then
                    Return mobjSubcoolerResults.RefrigerantFlowRate
                Else
                    Return -1
                End If
            End Get
            Set(ByVal value As Decimal)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New Refrigeration.SubcoolerResults()
                mobjSubcoolerResults.RefrigerantFlowRate = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property RefrigerantFlowRatePotential As Units.MassFlow
            Get
                If mobjSubcoolerResults IsNot Nothing Then
                    Return mobjSubcoolerResults.RefrigerantFlowRatePotential
                Else
                    Return New Units.MassFlow(-1)
                End If
            End Get
            Set(ByVal value As Units.MassFlow)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New Refrigeration.SubcoolerResults()
                mobjSubcoolerResults.RefrigerantFlowRatePotential = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property SavingsPourcentage() As Decimal
            Get
                ' Fraction scaled to percent, e.g. 0.125 reads as 12.5; -1 when there are no
                ' results or the stored number is not valid.
                If mobjSubcoolerResults IsNot Nothing AndAlso IsValidNumber(mobjSubcoolerResults.SavingsPourcentage) Then
                    Return mobjSubcoolerResults.SavingsPourcentage * 100
                Else
                    Return -1
                End If
            End Get
            Set(ByVal value As Decimal)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New Refrigeration.SubcoolerResults()
                mobjSubcoolerResults.SavingsPourcentage = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property SavingsPourcentagePotential() As Decimal
            Get
                ' Same scaling and fallback as SavingsPourcentage.
                If mobjSubcoolerResults IsNot Nothing AndAlso IsValidNumber(mobjSubcoolerResults.SavingsPourcentagePotential) Then
                    Return mobjSubcoolerResults.SavingsPourcentagePotential * 100
                Else
                    Return -1
                End If
            End Get
            Set(ByVal value As Decimal)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New Refrigeration.SubcoolerResults()
                mobjSubcoolerResults.SavingsPourcentagePotential = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property SavingsKW() As Units.ElectricPower
            Get
                If mobjSubcoolerResults IsNot Nothing Then
                    Return mobjSubcoolerResults.SavingsKW
                Else
                    Return New Units.ElectricPower(-1)
                End If
            End Get
            Set(ByVal value As Units.ElectricPower)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New SubcoolerResults()
                mobjSubcoolerResults.SavingsKW = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property TmaxOutProcessStream() As Units.Temperature
            Get
                If mobjSubcoolerResults IsNot Nothing Then
                    Return mobjSubcoolerResults.TmaxOutProcessStream
                Else
                    Return New Units.Temperature(-1)
                End If
            End Get
            Set(ByVal value As Units.Temperature)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New SubcoolerResults()
                mobjSubcoolerResults.TmaxOutProcessStream = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property TemperatureMax() As Decimal Implements IHeatRecoveryEquipmentResults.TemperatureMax
            Get
                If mobjSubcoolerResults IsNot Nothing Then
                    Return mobjSubcoolerResults.TemperatureMax
                Else
                    Return -1
                End If
            End Get
            Set(ByVal value As Decimal)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New Refrigeration.SubcoolerResults()
                mobjSubcoolerResults.TemperatureMax = value
            End Set
        End Property


        <System.Xml.Serialization.XmlIgnore()> _
        Public Property T1_RC_Sat() As Decimal
            Get
                If mobjSubcoolerResults IsNot Nothing Then
                    Return mobjSubcoolerResults.T1_RC_Sat
                Else
                    Return -1
                End If
            End Get
            Set(ByVal value As Decimal)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New Refrigeration.SubcoolerResults()
                mobjSubcoolerResults.T1_RC_Sat = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property H3_SC() As Decimal
            Get
                If mobjSubcoolerResults IsNot Nothing Then
                    Return mobjSubcoolerResults.H3_SC
                Else
                    Return -1
                End If
            End Get
            Set(ByVal value As Decimal)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New Refrigeration.SubcoolerResults()
                mobjSubcoolerResults.H3_SC = value
            End Set
        End Property
        <System.Xml.Serialization.XmlIgnore()> _
        Public Property MassFlowWithoutSubcooling() As Decimal
            Get
                If mobjSubcoolerResults IsNot Nothing Then
                    Return mobjSubcoolerResults.MassFlowWithoutSubcooling
                Else
                    Return -1
                End If
            End Get
            Set(ByVal value As Decimal)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New Refrigeration.SubcoolerResults()
                mobjSubcoolerResults.MassFlowWithoutSubcooling = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property MassFlowWithSubcooling() As Decimal
            Get
                If mobjSubcoolerResults IsNot Nothing Then
                    Return mobjSubcoolerResults.MassFlowWithSubcooling
                Else
                    Return -1
                End If
            End Get
            Set(ByVal value As Decimal)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New Refrigeration.SubcoolerResults()
                mobjSubcoolerResults.MassFlowWithSubcooling = value
            End Set
        End Property


        <System.Xml.Serialization.XmlIgnore()> _
        Public Property DeltaT_SC_Cond() As Decimal
            Get
                If mobjSubcoolerResults IsNot Nothing Then
                    Return mobjSubcoolerResults.DeltaT_SC_Cond
                Else
                    Return -1
                End If
            End Get
            Set(ByVal value As Decimal)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New Refrigeration.SubcoolerResults()
                mobjSubcoolerResults.DeltaT_SC_Cond = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property T2sat_RC() As Decimal
            Get
                If mobjSubcoolerResults IsNot Nothing Then
                    Return mobjSubcoolerResults.T2sat_RC
                Else
                    Return -1
                End If
            End Get
            Set(ByVal value As Decimal)
                If mobjSubcoolerResults Is Nothing Then mobjSubcoolerResults = New Refrigeration.SubcoolerResults()
                mobjSubcoolerResults.T2sat_RC = value
            End Set
        End Property

        Public Property Cp() As Units.SpecificHeat Implements INTUEquipment.Cp
            Get
                ' Requires results, valid Tin, condensing pressure P2_RC and Flowrate, and a valid
                ' Tout; otherwise control falls to the -1 at the end.
                If mobjSubcoolerResults IsNot Nothing AndAlso _
                   AreValidNumbers(New Decimal() {Me.Tin, mobjSubcoolerResults.P2_RC, Me.Flowrate}) And _
                   Units.UnitUtil.IsValidNumber(Me.Tout) Then

                    ' Liquid enthalpy at pressure P2_RC and the inlet temperature, for the
                    ' refrigerant type recorded in the results.
                    Dim dblHin As Decimal = RefrigerantProperties.Calculate( _
                                            mobjSubcoolerResults.RefrigerantType, _
                                            Physics.Refrigerants.Liquid.KnownProperties.Pressure, _
                                            mobjSubcoolerResults.P2_RC, Me.Tin, _
                                      Physics.Refrigerants.Liquid.ThermoDynamicProperty.Enthalpy)
                    ' Liquid enthalpy at the same pressure and the outlet temperature in Celsius.
                    Dim dblHout As Decimal = RefrigerantProperties.Calculate( _
                                            mobjSubcoolerResults.RefrigerantType, _
                                            Physics.Refrigerants.Liquid.KnownProperties.Pressure, _
                                            mobjSubcoolerResults.P2_RC, Me.Tout.Value(Units.Temperature.Unit.Celsius), _
                                      Physics.Refrigerants.Liquid.ThermoDynamicProperty.Enthalpy)

                    ' Average specific heat over the temperature drop is the enthalpy difference
                    ' divided by the temperature difference. For example, Hin 250, Hout 235, Tin
                    ' 35 and Tout 25 give 15 / 10 = 1.5 kJ/kg°C. IsValidDenominator guards the
                    ' divisor; when it does not pass, the getter returns -1.
                    If IsValidDenominator(Me.Tin - Me.Tout.Value(Units.Temperature.Unit.Celsius)) Then
                        Return New Units.SpecificHeat((dblHin - dblHout) / (Me.Tin - Me.Tout.Value(Units.Temperature.Unit.Celsius)), Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                    End If

                End If
                ' -1 covers missing results, invalid inputs and a rejected divisor alike.
                Return New Units.SpecificHeat(-1)
            End Get
            Set(ByVal value As Units.SpecificHeat)
                'Cannot set calculated values (properties...)
            End Set
        End Property
        <System.Xml.Serialization.XmlIgnore()> _
        Public ReadOnly Property LMTD() As Units.DeltaTemperature
            Get
                Try
                    If mobjSubcoolerResults IsNot Nothing Then

                        ' Any of the four temperatures failing IsValidNumber ends the calculation
                        ' with -1.
                        If IsValidNumber(mobjSubcoolerResults.Tout) = False Then Return (New Units.DeltaTemperature(-1))
                        If IsValidNumber(mobjSubcoolerResults.ToutStream) = False Then Return (New Units.DeltaTemperature(-1))
                        If IsValidNumber(mobjSubcoolerResults.Tin) = False Then Return (New Units.DeltaTemperature(-1))
                        If IsValidNumber(mobjSubcoolerResults.TinStream) = False Then Return (New Units.DeltaTemperature(-1))

                        ' Both end differences must be positive, so the refrigerant stays warmer
                        ' than the stream at both ends; otherwise -1. Because the cold-end
                        ' difference is then above zero, the divisions below do not divide by
                        ' zero.
                        If mobjSubcoolerResults.Tin > mobjSubcoolerResults.ToutStream And _
                           mobjSubcoolerResults.Tout > mobjSubcoolerResults.TinStream Then

                            ' The second check screens the logarithm, which is zero when both end
                            ' differences are equal and would then be the divisor.
                            If IsValidDenominator(mobjSubcoolerResults.Tout - mobjSubcoolerResults.TinStream) And _
                               IsValidDenominator(Math.Log((mobjSubcoolerResults.Tin - mobjSubcoolerResults.ToutStream) / _
                                          (mobjSubcoolerResults.Tout - mobjSubcoolerResults.TinStream))) And _
                               ((mobjSubcoolerResults.Tin - mobjSubcoolerResults.ToutStream) / _
                                (mobjSubcoolerResults.Tout - mobjSubcoolerResults.TinStream)) > 0 Then

                                ' Computes (ΔT1 - ΔT2) / ln(ΔT1 / ΔT2). Example: Tin 40,
                                ' ToutStream 25, Tout 20 and TinStream 15 give ΔT1 15 and ΔT2 5,
                                ' so (15 - 5) / ln 3 ≈ 9.1 °C. Math.Log works on Double, hence the
                                ' CDec on the result.
                                Return New Units.DeltaTemperature( _
                                    CDec(((mobjSubcoolerResults.Tin - mobjSubcoolerResults.ToutStream) - _
                                     (mobjSubcoolerResults.Tout - mobjSubcoolerResults.TinStream)) / _
                                     Math.Log((mobjSubcoolerResults.Tin - mobjSubcoolerResults.ToutStream) / _
                                              (mobjSubcoolerResults.Tout - mobjSubcoolerResults.TinStream))), _
                                    Units.DeltaTemperature.Unit.Celsius)
                            End If

                        End If

                    End If
                    Return New Units.DeltaTemperature(-1)

                Catch ex As Exception
                    ' Any exception is recorded through ExceptionAppend, and the property still
                    ' returns the -1 sentinel instead of throwing.
                    ExceptionAppend(ex)
                    Return New Units.DeltaTemperature(-1)
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Always True for this equipment, as required by INTUEquipment.
        ''' </summary>
        Public ReadOnly Property CanCondense As Boolean Implements INTUEquipment.CanCondense
            Get
                Return True
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Gives an empty name, the default inputs from InitializeSubcooler, equipment type
        ''' SUBCOOLER and no results.
        ''' </summary>
        Public Sub New()
            MyClass.New("")

            MyClass.InitializeSubcooler()

            MyClass.EquipmentType = BaseFramework.BaseEquipmentType.SUBCOOLER
        End Sub

        ''' <summary>
        ''' Sets the default inputs, then the name and equipment type; the results object is left
        ''' Nothing.
        ''' </summary>
        Public Sub New(ByVal Name As String)
            MyClass.InitializeSubcooler()

            MyClass.Name = Name
            MyClass.EquipmentType = BaseFramework.BaseEquipmentType.SUBCOOLER
        End Sub

        ''' <summary>
        ''' The base part is copied first. If obj is Nothing the constructor returns right after
        ''' that, so InitializeSubcooler never runs and the fields keep their initializer values.
        ''' </summary>
        Public Sub New(ByVal obj As Subcooler, Optional ByVal CopyReferences As Boolean = True)
            MyBase.New(CType(obj, RefrigerationEquipment))

            If obj Is Nothing Then Return

            MyClass.Name = obj.Name
            MyClass.EquipmentType = obj.EquipmentType

            ' Builds new measure, calculator and results objects from the source's values instead
            ' of taking its references.
            mdblDeltaTHX = New Units.DeltaTemperature(obj.DeltaTHX)
            mdblAssumeFinalRefrigerantTemperature = New Units.Temperature(obj.AssumeFinalRefrigerantTemperature)
            mobjNTUCalculator = New NTUCalculator(obj.NTUCalculator)
            mboolUseNTUMethod = obj.UseNTUMethod

            ' With CopyReferences False the link to the process stream is dropped and StreamName
            ' stays empty.
            If CopyReferences Then mstrStreamName = obj.StreamName

            mobjSubcoolerResults = New Refrigeration.SubcoolerResults(obj.SubcoolerResults)

        End Sub

        Public Sub New(ByVal Equipment As BaseFramework.BaseEquipment)
            ' Narrows a BaseEquipment with CType, which throws InvalidCastException for an object
            ' that is not a Subcooler; Nothing passes through to the copy constructor's early
            ' return.
            Me.New(CType(Equipment, Subcooler))
        End Sub

        Private Sub InitializeSubcooler()
            ' Defaults are a 5 °C temperature difference, a 10 °C assumed final refrigerant
            ' temperature, an empty stream name, a fresh NTUCalculator and the NTU method switched
            ' off.
            Me.mdblDeltaTHX = New Units.DeltaTemperature(5D, Units.DeltaTemperature.Unit.Celsius)
            Me.mdblAssumeFinalRefrigerantTemperature = New Units.Temperature(10D, Units.Temperature.Unit.Celsius)
            Me.mstrStreamName = ""
            Me.mobjNTUCalculator = New NTUCalculator()
            Me.mboolUseNTUMethod = False
        End Sub

        ''' <summary>
        ''' Compares name, equipment type, the two input measures, stream name, NTU calculator and
        ''' NTU flag, then defers to the base comparison. The results are not compared, and the NTU
        ''' calculator is compared only when this instance has one.
        ''' </summary>
        Public Overrides Function Equals(ByVal other As Object) As Boolean
            If Not TypeOf other Is Subcooler Then Return False

            Dim objOther As Subcooler = CType(other, Subcooler)

            If other Is Nothing Then Return False
            If Object.Equals(MyBase.Name, other.Name) = False Then Return False
            If MyBase.EquipmentType.Equals(other.EquipmentType) = False Then Return False

            If mdblDeltaTHX.Equals(objOther.DeltaTHX) = False Then Return False
            If mdblAssumeFinalRefrigerantTemperature.Equals(objOther.AssumeFinalRefrigerantTemperature) = False Then Return False
            If Object.Equals(mstrStreamName, objOther.StreamName) = False Then Return False

            If Not mobjNTUCalculator Is Nothing Then
                If mobjNTUCalculator.Equals(objOther.NTUCalculator) = False Then Return False
            End If

            If Object.Equals(mboolUseNTUMethod, objOther.UseNTUMethod) = False Then Return False

            Return MyBase.Equals(other)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Dim intHash As Integer

            ' XORs the base hash with the hashes of the inputs; the NTU calculator and the results
            ' are folded in only when present.
            intHash = MyBase.GetHashCode() Xor mdblDeltaTHX.GetHashCode() Xor _
                      mdblAssumeFinalRefrigerantTemperature.GetHashCode() Xor mstrStreamName.GetHashCode() Xor _
                      mboolUseNTUMethod.GetHashCode()

            If Not mobjNTUCalculator Is Nothing Then intHash = intHash Xor mobjNTUCalculator.GetHashCode()
            If Not mobjSubcoolerResults Is Nothing Then intHash = intHash Xor mobjSubcoolerResults.GetHashCode()

            Return intHash
        End Function

        Public Overrides Function AreInputValid() As Boolean
            ' Only the two temperature inputs are checked; stream name and NTU settings do not
            ' affect validity.
            If Units.UnitUtil.AreValidNumbers(New Units.AMeasure() {mdblDeltaTHX, mdblAssumeFinalRefrigerantTemperature}) = False Then Return False

            Return True
        End Function

        ''' <summary>
        ''' Number of decimals for an input: 1 for the two temperature inputs and 0 for every other
        ''' enumSubcooler value.
        ''' </summary>
        Public Shared Function GetDecimalPrecision(InputType As enumSubcooler) As Integer
            Select Case InputType
                Case enumSubcooler.MinimumTemperatureApproach
                    Return 1
                Case enumSubcooler.AssumedFinalRefrigerantTemperature
                    Return 1
            End Select
            Return 0
        End Function

        ''' <summary>
        ''' Hides MinimumTemperatureApproach while UseNTUMethod is True; every other field is
        ''' reported visible.
        ''' </summary>
        Public Function IsFieldVisible(Field As enumSubcooler) As Boolean
            Select Case Field
                Case enumSubcooler.MinimumTemperatureApproach
                    If mboolUseNTUMethod Then Return False
            End Select

            Return True
        End Function

        Public Overrides Function ToString() As String
            Return MyBase.Name
        End Function

        ''' <summary>
        ''' Clones through the copy constructor with CopyReferences at its default of True, so the
        ''' clone keeps StreamName.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New Subcooler(Me)
        End Function

        ''' <summary>
        ''' True for a Subcooler or any subclass of it; Nothing gives False.
        ''' </summary>
        Public Shared Function IsSubcooler(ByVal Equipment As BaseFramework.BaseEquipment) As Boolean
            If Equipment Is Nothing Then
                Return False
            ElseIf TypeOf Equipment Is Subcooler Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class

#Region "Subcooler List"

    ''' <summary>
    ''' List of Subcooler equipment.
    ''' </summary>
    <Serializable()> _
    Public Class Subcoolers
        Inherits BaseFramework.EquipmentList(Of Subcooler)

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Copies each member through the Subcooler copy constructor, and a Nothing source leaves
        ''' the list empty. A Nothing entry becomes a Subcooler built by the copy constructor's
        ''' early-return path rather than staying Nothing.
        ''' </summary>
        Public Sub New(ByVal Subcoolers As Subcoolers)
            Me.New()

            If Subcoolers Is Nothing Then Return

            For Each objSubcooler As Subcooler In Subcoolers
                Me.Add(New Subcooler(objSubcooler))
            Next
        End Sub

        ''' <summary>
        ''' Starts from the hash of the base list marrList and XORs in the hash of each member that
        ''' is not Nothing; two members with the same hash cancel each other out.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim intHashCode As Integer = marrList.GetHashCode()

            For Each objSubcooler As Subcooler In marrList
                If objSubcooler IsNot Nothing Then intHashCode = intHashCode Xor objSubcooler.GetHashCode()
            Next

            Return intHashCode
        End Function

    End Class

#End Region

End Namespace
