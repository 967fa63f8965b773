Imports System.Xml.Serialization
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU


Namespace Refrigeration

  ''' <summary>
  ''' Desuperheater in a refrigeration heat-recovery study. Its inputs are the approach temperature,
  ''' the NTU settings and the names of linked equipment; its calculated results are held in a
  ''' DesuperheaterResults.
  ''' </summary>
  <Serializable()>
  Public Class Desuperheater
    Inherits RefrigerationEquipment
    Implements HeatRecovery.IHeatRecoveryEquipmentResults ' This is to get the Me.HeatRecovery property

    ''' <summary>Minimum temperature approach of the heat exchanger.</summary>
    Private mdblDeltaTHX As DeltaTemperature
    Public Property DeltaTHX As DeltaTemperature

      Get
        Return mdblDeltaTHX
      End Get
      Set(Value As DeltaTemperature)
        mdblDeltaTHX = Value
      End Set
    End Property

    ''' <summary>Name of the stream that needs the energy from the desuperheater.</summary>
    Private mstrStreamName As String = ""
    Public Property StreamName As String Implements HeatExchange.HeatRecovery.IHeatRecoveryEquipment.StreamName
           
            Get
              If IsNullOrEmptyString(mstrStreamName) Then Return ""
                Return mstrStreamName
            End Get
            Set(Value As String)
                mstrStreamName = Value
            End Set
    End Property

    ''' <summary>name of the component (condensor) that is connected upstream of the desuperheater.</summary>
    Private mstrCondenserName As String = ""
    Public Property CondenserName As String
      Get
                If IsNullOrEmptyString(mstrCondenserName) Then Return ""
                Return mstrCondenserName
            End Get
      Set(Value As String)
        mstrCondenserName = Value
      End Set
    End Property

    ''' <summary>name of the component (supercharger) that is connected upstream of the desuperheater.</summary>
    Private mstrSuperchargerName As String = ""
    Public Property SuperchargerName As String
      Get
                If IsNullOrEmptyString(mstrSuperchargerName) Then Return ""
                Return mstrSuperchargerName
            End Get
      Set(Value As String)
        mstrSuperchargerName = Value
      End Set
    End Property

    ''' <summary>used for calculations.</summary>
    Private mobjNTUCalculator As NTUCalculator = Nothing
    Public Property NTUCalculator() As NTUCalculator Implements HeatRecovery.IHeatRecoveryEquipmentResults.NTUCalculator
      Get
        Return mobjNTUCalculator
      End Get
      Set(ByVal Value As NTUCalculator)
        mobjNTUCalculator = Value
      End Set
    End Property


    ''' <summary>The Use NTU Method parameter determines the mode of calculation of the HX</summary>
    Private mboolUseNTUMethod As Boolean = False
    Public Property UseNTUMethod As Boolean Implements HeatRecovery.IHeatRecoveryEquipmentResults.UseNTUMethod
      Get
        Return mboolUseNTUMethod
      End Get
      Set(Value As Boolean)
        mboolUseNTUMethod = Value
      End Set
    End Property

#Region "IHeatRecoveryEquipmentResults"
    Dim mobjDesuperheaterResults As DesuperheaterResults = Nothing
    ''' <summary>
    ''' Calculated outputs only. They are excluded from XML and rebuilt by the calculation, and the
    ''' properties below read and write through this object.
    ''' </summary>
    <XmlIgnore()> Public Property DesuperheaterResults() As DesuperheaterResults
      Get
        Return mobjDesuperheaterResults
      End Get
      Set(ByVal Value As DesuperheaterResults)
        mobjDesuperheaterResults = Value
      End Set
    End Property

    ''' <summary>
    ''' LMTD and RemainingEnergyAvailableCondensing use this value alongside Energy in kilowatts, so
    ''' it is held in kilowatts.
    ''' </summary>
    <XmlIgnore()> Public Property Energy_condensing_desuperheater As Decimal _

      Get
        ' -1 means "not calculated". Every result getter in this region returns this sentinel
        ' (False for the flag) while the results object is absent. Every setter creates that
        ' object on first write.
        If mobjDesuperheaterResults Is Nothing Then Return -1
        Return mobjDesuperheaterResults.Energy_condensing_desuperheater
      End Get
      Set(ByVal Value As Decimal)
        If mobjDesuperheaterResults Is Nothing Then mobjDesuperheaterResults = New DesuperheaterResults
        mobjDesuperheaterResults.Energy_condensing_desuperheater = Value
      End Set
    End Property

    <XmlIgnore()> Public Property Flowrate As Decimal _
        Implements HeatRecovery.IHeatRecoveryEquipmentResults.Flowrate
      Get
        If mobjDesuperheaterResults Is Nothing Then Return -1
        Return mobjDesuperheaterResults.Mass_flow_desuperheater
      End Get
      Set(ByVal Value As Decimal)
        If mobjDesuperheaterResults Is Nothing Then mobjDesuperheaterResults = New DesuperheaterResults
        mobjDesuperheaterResults.Mass_flow_desuperheater = Value
      End Set
    End Property

    <XmlIgnore()> Public Property Desuperheating_QRecovery As Decimal _

      Get
        If mobjDesuperheaterResults Is Nothing Then Return -1
        Return mobjDesuperheaterResults.Desuperheating_QRecovery
      End Get
      Set(ByVal Value As Decimal)
        If mobjDesuperheaterResults Is Nothing Then mobjDesuperheaterResults = New DesuperheaterResults
        mobjDesuperheaterResults.Desuperheating_QRecovery = Value
      End Set
    End Property
    <XmlIgnore()> Public Property Mass_flow_condensing_desuperheater As MassFlow _

      Get
        If mobjDesuperheaterResults Is Nothing Then Return New MassFlow(-1)
        Return mobjDesuperheaterResults.Mass_flow_condensing_desuperheater

      End Get
      Set(ByVal Value As MassFlow)
        If mobjDesuperheaterResults Is Nothing Then mobjDesuperheaterResults = New DesuperheaterResults
        mobjDesuperheaterResults.Mass_flow_condensing_desuperheater = Value

      End Set
    End Property


    <XmlIgnore()> Public Property ToutStream As Decimal _

      Get
        If mobjDesuperheaterResults Is Nothing Then Return -1
        Return mobjDesuperheaterResults.ToutStream
      End Get
      Set(ByVal Value As Decimal)
        If mobjDesuperheaterResults Is Nothing Then mobjDesuperheaterResults = New DesuperheaterResults
        mobjDesuperheaterResults.ToutStream = Value
      End Set
    End Property

    ''' <summary>
    ''' Unlike the neighbouring results, this property carries no XmlIgnore, so an XmlSerializer
    ''' includes it. Setting it on load creates the results object.
    ''' </summary>
    Public Property Tin As Temperature Implements HeatRecovery.IHeatRecoveryEquipmentResults.Tin
      Get
        If mobjDesuperheaterResults Is Nothing Then Return New Temperature(-1)
        Return New Temperature(mobjDesuperheaterResults.Tin, Temperature.Unit.Celsius) 'En degré Celcius
      End Get
      Set(ByVal Value As Temperature)
        If mobjDesuperheaterResults Is Nothing Then mobjDesuperheaterResults = New DesuperheaterResults
        ' Stored as a plain Celsius number, and the getter rebuilds a Temperature in Celsius from
        ' it.
        mobjDesuperheaterResults.Tin = Value.Value(Temperature.Unit.Celsius)
      End Set
    End Property

    Public Property Tout As Temperature Implements HeatRecovery.IHeatRecoveryEquipmentResults.Tout
      Get
        If mobjDesuperheaterResults Is Nothing Then Return New Temperature(-1)
        Return New Temperature(mobjDesuperheaterResults.Tout, Temperature.Unit.Celsius) 'En degré Celcius
      End Get
      Set(ByVal Value As Temperature)
        If mobjDesuperheaterResults Is Nothing Then mobjDesuperheaterResults = New DesuperheaterResults
        mobjDesuperheaterResults.Tout = Value.Value(Temperature.Unit.Celsius)
      End Set
    End Property

    <XmlIgnore()> Public Property TinStream As Decimal _

      Get
        If mobjDesuperheaterResults Is Nothing Then Return -1
        Return mobjDesuperheaterResults.TinStream
      End Get
      Set(ByVal Value As Decimal)
        If mobjDesuperheaterResults Is Nothing Then mobjDesuperheaterResults = New DesuperheaterResults
        mobjDesuperheaterResults.TinStream = Value
      End Set
    End Property
    ''' <summary>
    ''' Heat Recovery
    ''' </summary>
    <XmlIgnore()> Public Property HeatRecovery As HeatLoad Implements HeatRecovery.IHeatRecoveryEquipmentResults.HeatRecovery
      Get
        If mobjDesuperheaterResults Is Nothing Then Return New HeatLoad(-1)
        Return mobjDesuperheaterResults.Energy
      End Get
      Set(ByVal Value As HeatLoad)
        If mobjDesuperheaterResults Is Nothing Then mobjDesuperheaterResults = New DesuperheaterResults
        mobjDesuperheaterResults.Energy = Value
      End Set
    End Property


    <XmlIgnore()> Public Property Qsuperheat_Remaining_available As HeatLoad
      Get
        If mobjDesuperheaterResults Is Nothing Then Return New HeatLoad(-1)
        Return mobjDesuperheaterResults.Qsuperheat_Remaining_available
      End Get
      Set(ByVal Value As HeatLoad)
        If mobjDesuperheaterResults Is Nothing Then mobjDesuperheaterResults = New DesuperheaterResults
        mobjDesuperheaterResults.Qsuperheat_Remaining_available = Value
      End Set
    End Property

    <XmlIgnore()> Public Property T2_SatRC As Temperature _

      Get
        If mobjDesuperheaterResults Is Nothing Then Return New Temperature(-1)
        Return mobjDesuperheaterResults.T2_SatRC
      End Get
      Set(ByVal Value As Temperature)
        If mobjDesuperheaterResults Is Nothing Then mobjDesuperheaterResults = New DesuperheaterResults
        mobjDesuperheaterResults.T2_SatRC = Value
      End Set
    End Property

    <XmlIgnore()> Public Property TemperatureMax As Decimal _
     Implements HeatRecovery.IHeatRecoveryEquipmentResults.TemperatureMax
      Get
        If mobjDesuperheaterResults Is Nothing Then Return -1
        Return mobjDesuperheaterResults.TemperatureMax
      End Get
      Set(ByVal Value As Decimal)
        If mobjDesuperheaterResults Is Nothing Then mobjDesuperheaterResults = New DesuperheaterResults
        mobjDesuperheaterResults.TemperatureMax = Value
      End Set
    End Property

    <XmlIgnore()> Public Property EnergyAvailableFromRefrigerant As HeatLoad _

      Get
        If mobjDesuperheaterResults Is Nothing Then Return New HeatLoad(-1)
        Return mobjDesuperheaterResults.EnergyAvailableFromRefrigerant
      End Get
      Set(ByVal Value As HeatLoad)
        If mobjDesuperheaterResults Is Nothing Then mobjDesuperheaterResults = New DesuperheaterResults
        mobjDesuperheaterResults.EnergyAvailableFromRefrigerant = Value
      End Set
    End Property

    <XmlIgnore()> Public Property EnergyCondensingTemperature As HeatLoad _

      Get
        If mobjDesuperheaterResults Is Nothing Then Return New HeatLoad(-1)
        Return mobjDesuperheaterResults.EnergyCondensingTemperature
      End Get
      Set(ByVal Value As HeatLoad)
        If mobjDesuperheaterResults Is Nothing Then mobjDesuperheaterResults = New DesuperheaterResults
        mobjDesuperheaterResults.EnergyCondensingTemperature = Value
      End Set
    End Property

    <XmlIgnore()> Public Property TIntermediate As Decimal _

      Get
        If mobjDesuperheaterResults Is Nothing Then Return -1
        Return mobjDesuperheaterResults.TIntermediate
      End Get
      Set(ByVal Value As Decimal)
        If mobjDesuperheaterResults Is Nothing Then mobjDesuperheaterResults = New DesuperheaterResults
        mobjDesuperheaterResults.TIntermediate = Value
      End Set
    End Property

    <XmlIgnore()> Public Property Mass_Flow_Remaining As Decimal _

      Get
        If mobjDesuperheaterResults Is Nothing Then Return -1
        Return mobjDesuperheaterResults.Mass_Flow_Remaining
      End Get
      Set(ByVal Value As Decimal)
        If mobjDesuperheaterResults Is Nothing Then mobjDesuperheaterResults = New DesuperheaterResults
        mobjDesuperheaterResults.Mass_Flow_Remaining = Value
      End Set
    End Property


    <XmlIgnore()> Public Property P2_min As Decimal _

      Get
        If mobjDesuperheaterResults Is Nothing Then Return -1
        Return mobjDesuperheaterResults.P2_min
      End Get
      Set(ByVal Value As Decimal)
        If mobjDesuperheaterResults Is Nothing Then mobjDesuperheaterResults = New DesuperheaterResults
        mobjDesuperheaterResults.P2_min = Value
      End Set
    End Property

    <XmlIgnore()> Public Property CanLookForDesuperheatersLink As Boolean _

      Get
        If mobjDesuperheaterResults Is Nothing Then Return False
        Return mobjDesuperheaterResults.CanLookForDesuperheatersLink
      End Get
      Set(ByVal Value As Boolean)
        If mobjDesuperheaterResults Is Nothing Then mobjDesuperheaterResults = New DesuperheaterResults
        mobjDesuperheaterResults.CanLookForDesuperheatersLink = Value
      End Set
    End Property

    <XmlIgnore()> Public Property EnergyRemainingCondensingDesup As HeatLoad _

      Get
        If mobjDesuperheaterResults Is Nothing Then Return New HeatLoad(-1)
        Return mobjDesuperheaterResults.EnergyRemainingCondensingDesup
      End Get
      Set(ByVal Value As HeatLoad)
        If mobjDesuperheaterResults Is Nothing Then mobjDesuperheaterResults = New DesuperheaterResults
        mobjDesuperheaterResults.EnergyRemainingCondensingDesup = Value
      End Set
    End Property

    Public Property Cp As SpecificHeat Implements HeatRecovery.IHeatRecoveryEquipmentResults.Cp
      Get
        If mobjDesuperheaterResults Is Nothing Then Return New SpecificHeat(-1)
        Return New SpecificHeat(mobjDesuperheaterResults.Cp1)
      End Get
      Set(ByVal Value As SpecificHeat)
        If mobjDesuperheaterResults Is Nothing Then mobjDesuperheaterResults = New DesuperheaterResults
        ' Stored as a plain number in kJ/(kg·°C), whatever unit the caller used.
        mobjDesuperheaterResults.Cp1 = New SpecificHeat(Value.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius), SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
      End Set
    End Property


#End Region

    Private mdecCp As Decimal = -1


    Public ReadOnly Property RemainingEnergySuperheat As HeatLoad
      Get
        ' With no linked stream nothing has been recovered yet, so the whole energy available from
        ' the refrigerant is still there. With a stream, only the superheat left after recovery
        ' counts.
        If mobjDesuperheaterResults IsNot Nothing Then
          If IsNullOrEmptyString(mstrStreamName) Then
            Return EnergyAvailableFromRefrigerant
          Else
            Return Qsuperheat_Remaining_available
          End If
        End If
        Return New HeatLoad(-1)
      End Get
    End Property

    <XmlIgnore()> _
    Public ReadOnly Property LMTD_Desuperheater As Decimal
      Get
        Try
          If mobjDesuperheaterResults IsNot Nothing Then
            'Cas #1
            If mobjDesuperheaterResults.Energy_condensing_desuperheater = 0 Then
              ' The ratio must be positive for Math.Log, and its log must be non-zero because
              ' equal end differences would give 0 / 0. Since And does not short-circuit, all
              ' three operands are always evaluated. A zero end difference makes the Decimal
              ' division throw, and the Catch then returns -1.
              If _
                IsValidDenominator(mobjDesuperheaterResults.Tout - mobjDesuperheaterResults.TinStream) And _
                IsValidDenominator(Math.Log(CDbl((mobjDesuperheaterResults.Tin - mobjDesuperheaterResults.ToutStream) / (mobjDesuperheaterResults.Tout - mobjDesuperheaterResults.TinStream)))) _
                And (mobjDesuperheaterResults.Tin - mobjDesuperheaterResults.ToutStream) / (mobjDesuperheaterResults.Tout - mobjDesuperheaterResults.TinStream) > 0 _
              Then
                ' Counter-flow log-mean difference with no condensing in the unit: ends are Tin -
                ' ToutStream and Tout - TinStream. For example, 80, 40, 30 and 50 °C give ends of
                ' 30 and 10, so (30 - 10) / ln(3) ≈ 18.2.
                Return CDec(CDbl((mobjDesuperheaterResults.Tin - mobjDesuperheaterResults.ToutStream) - (mobjDesuperheaterResults.Tout - mobjDesuperheaterResults.TinStream)) /
                            Math.Log(CDbl((mobjDesuperheaterResults.Tin - mobjDesuperheaterResults.ToutStream) / (mobjDesuperheaterResults.Tout - mobjDesuperheaterResults.TinStream))))
              End If

            ElseIf mobjDesuperheaterResults.Energy_condensing_desuperheater > 0 And mobjDesuperheaterResults.Energy.Value(HeatLoad.Unit.KiloWatt) - mobjDesuperheaterResults.Energy_condensing_desuperheater > 0 Then
              If _
                 IsValidDenominator(mobjDesuperheaterResults.Tin - mobjDesuperheaterResults.ToutStream) And _
                 IsValidDenominator(Math.Log(CDbl((mobjDesuperheaterResults.Tin - mobjDesuperheaterResults.ToutStream) / (mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.TIntermediate)))) _
                 And (mobjDesuperheaterResults.Tin - mobjDesuperheaterResults.ToutStream) / (mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.TIntermediate) > 0 _
              Then
                ' The ends are Tin - ToutStream and T2_SatRC - TIntermediate. For example, 80 - 50
                ' = 30 and 45 - 35 = 10, which gives about 18.2.
                Return CDec(CDbl((mobjDesuperheaterResults.Tin - mobjDesuperheaterResults.ToutStream) - (mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.TIntermediate)) /
                            Math.Log(CDbl((mobjDesuperheaterResults.Tin - mobjDesuperheaterResults.ToutStream) / (mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.TIntermediate))))
              End If
            Else
              ' Condensing energy is positive but not below the total, so there is no sensible
              ' section and the result is 0 rather than -1. A condensing energy below zero also
              ' lands here.
              Return 0
            End If
            ' Reached when a guard above fails: -1 marks an LMTD that could not be formed.
            Return -1
          Else
            Return -1
          End If

        Catch ex As Exception
          ExceptionAppend(ex)
          Return -1
        End Try
      End Get
    End Property


    <XmlIgnore()> Public ReadOnly Property LMTD_Condenser As Decimal
      Get
        Try
          If mobjDesuperheaterResults IsNot Nothing Then
            'Cas #1
            If mobjDesuperheaterResults.Energy_condensing_desuperheater > 0 And mobjDesuperheaterResults.Energy.Value(HeatLoad.Unit.KiloWatt) - mobjDesuperheaterResults.Energy_condensing_desuperheater > 0 Then

              If _
                 IsValidDenominator(mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.TIntermediate) And _
                 IsValidDenominator(Math.Log(CDbl((mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.TIntermediate) / (mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.TinStream)))) _
                 And (mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.TIntermediate) / (mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.TinStream) > 0 _
                Then
                ' For example, T2_SatRC 45, TIntermediate 35 and TinStream 30 give ends of 10 and
                ' 15, so (10 - 15) / ln(10 / 15) ≈ 12.3.
                Return Convert.ToDecimal(CDbl((mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.TIntermediate) - (mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.TinStream)) /
                            Math.Log(CDbl((mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.TIntermediate) / (mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.TinStream))))
                End If


              'Cas #2
            ElseIf mobjDesuperheaterResults.Energy_condensing_desuperheater > 0 And mobjDesuperheaterResults.Energy.Value(HeatLoad.Unit.KiloWatt) - mobjDesuperheaterResults.Energy_condensing_desuperheater = 0 Then

              If _
               IsValidDenominator(mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.ToutStream) And _
               IsValidDenominator(Math.Log(CDbl((mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.ToutStream) / (mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.TinStream)))) _
               And (mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.ToutStream) / (mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.TinStream) > 0 _
              Then
                Return Convert.ToDecimal(CDbl((mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.ToutStream) - (mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.TinStream)) /
                          Math.Log(CDbl((mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.ToutStream) / (mobjDesuperheaterResults.T2_SatRC.Value(Temperature.Unit.Celsius) - mobjDesuperheaterResults.TinStream))))
              End If

            Else
              ' Includes the case with no condensing energy at all, which gives 0 rather than -1.
              Return 0
            End If
            Return -1
          Else
            Return -1
          End If

        Catch ex As Exception
          ExceptionAppend(ex)
          Return -1
        End Try
      End Get
    End Property

    <XmlIgnore()> Public ReadOnly Property LMTD As DeltaTemperature
      Get
        Try
          If mobjDesuperheaterResults IsNot Nothing Then
            ' A zero total energy would divide by zero, so -1 is returned instead.
            If IsValidDenominator(mobjDesuperheaterResults.Energy.Value(HeatLoad.Unit.KiloWatt)) Then
              ' Energy-weighted blend of the two sections: the sensible part weighs Energy -
              ' Energy_condensing_desuperheater and the condensing part weighs
              ' Energy_condensing_desuperheater. For example, 100 kW total with 40 kW condensing,
              ' 18.2 and 12.3 give (18.2·60 + 12.3·40) / 100 = 15.84 °C.
              Return New DeltaTemperature(CDec((LMTD_Desuperheater * (mobjDesuperheaterResults.Energy.Value(HeatLoad.Unit.KiloWatt) - mobjDesuperheaterResults.Energy_condensing_desuperheater) + LMTD_Condenser * mobjDesuperheaterResults.Energy_condensing_desuperheater) / mobjDesuperheaterResults.Energy.Value(HeatLoad.Unit.KiloWatt)), DeltaTemperature.Unit.Celsius)
            Else
              Return New DeltaTemperature(-1)
            End If
          Else
            Return New DeltaTemperature(-1)
          End If
        Catch ex As Exception
          ExceptionAppend(ex)
          Return New DeltaTemperature(-1)
        End Try
      End Get
    End Property


    <XmlIgnore()> Public ReadOnly Property RemainingEnergyAvailableCondensing As Decimal
      Get
        If mobjDesuperheaterResults IsNot Nothing Then
          ' Any input that is not a valid number makes the whole balance -1.
          If Not UnitUtil.IsValidNumber(mobjDesuperheaterResults.EnergyAvailableFromRefrigerant) Then
            Return -1
          End If
          If Not IsValidNumber(mobjDesuperheaterResults.Energy_condensing_desuperheater) Then
            Return -1
          End If
          If Not UnitUtil.IsValidNumber(mobjDesuperheaterResults.Energy) Then
            Return -1
          End If
          If Not UnitUtil.IsValidNumber(mobjDesuperheaterResults.Qsuperheat_Remaining_available) Then
            Return -1
          End If
          Dim mdecTemp As Decimal = -1
          ' Energy available from the refrigerant plus the condensing part, less the total
          ' recovered, less the superheat still remaining. For example, 120 + 40 - 100 - 10 = 50
          ' kW. All terms are taken in kilowatts.
          mdecTemp = mobjDesuperheaterResults.EnergyAvailableFromRefrigerant.Value(HeatLoad.Unit.KiloWatt) + mobjDesuperheaterResults.Energy_condensing_desuperheater - mobjDesuperheaterResults.Energy.Value(HeatLoad.Unit.KiloWatt) - mobjDesuperheaterResults.Qsuperheat_Remaining_available.Value(HeatLoad.Unit.KiloWatt)
          ' A negative balance is reported as the -1 sentinel, so callers never see a negative
          ' amount.
          If mdecTemp >= 0 Then
            Return mdecTemp
          End If
        End If

        Return -1

      End Get
    End Property
    ''' <summary>
    ''' Cette propriété retourne la température la plus basse entre Ts max et Ts_condensing.
    ''' </summary>
    <XmlIgnore()> Public ReadOnly Property ToutProcessStream As Decimal
      Get
        If mobjDesuperheaterResults IsNot Nothing Then

          If IsValidNumber(mobjDesuperheaterResults.ToutStream) And IsValidNumber(mobjDesuperheaterResults.TemperatureMax) Then
            ' The outlet temperature shown is capped at TemperatureMax. For example, 65 and 60
            ' give 60. If either value is not a valid number, the result is -1.
            Return Math.Min(mobjDesuperheaterResults.ToutStream, mobjDesuperheaterResults.TemperatureMax)
          End If
        End If
        Return -1

      End Get
    End Property


    Public ReadOnly Property CanCondense() As Boolean Implements HeatRecovery.IHeatRecoveryEquipmentResults.CanCondense
      Get
        ' Always True for this equipment.
        Return True
      End Get
    End Property
#Region " Constructors "
    Public Sub New()
      MyClass.New("")
      InitializeDesuperheater()
      Me.EquipmentType = Framework.BaseFramework.BaseEquipmentType.DESUPERHEATER
    End Sub
    Public Sub New(ByVal Name As String)
      MyBase.New()
      MyBase.Name = Name
      InitializeDesuperheater()
      Me.EquipmentType = Framework.BaseFramework.BaseEquipmentType.DESUPERHEATER
    End Sub
    ''' <summary>
    ''' Deep copy: the approach, the NTU calculator and the results are new instances. With
    ''' CopyReferences False, the stream, condenser and supercharger names stay "", so the copy is
    ''' linked to nothing.
    ''' </summary>
    Public Sub New(ByVal obj As Desuperheater, Optional ByVal CopyReferences As Boolean = True)
      MyBase.New(obj)
      ' If obj is Nothing, only the base construction runs and the fields keep their initial
      ' values.
      If obj Is Nothing Then Exit Sub
      MyBase.Name = obj.Name
      Me.EquipmentType = obj.EquipmentType
      Me.mdblDeltaTHX = New DeltaTemperature(obj.DeltaTHX)
      Me.mobjNTUCalculator = New GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU.NTUCalculator(obj.NTUCalculator)
      Me.mboolUseNTUMethod = obj.UseNTUMethod
      If CopyReferences Then
        Me.mstrStreamName = obj.StreamName
        Me.mstrCondenserName = obj.mstrCondenserName
        Me.mstrSuperchargerName = obj.mstrSuperchargerName
      End If

      Me.mobjDesuperheaterResults = New DesuperheaterResults(obj.DesuperheaterResults)
    End Sub
    Public Sub New(ByVal Equipment As Framework.BaseFramework.BaseEquipment)
      ' CType throws InvalidCastException when Equipment is not a Desuperheater.
      Me.New(CType(Equipment, Desuperheater), True)
    End Sub
    Private Sub InitializeDesuperheater()
      ' Defaults: 5 °C minimum approach, no links, and the approach method rather than NTU.
      Me.mdblDeltaTHX = New DeltaTemperature(5, DeltaTemperature.Unit.Celsius)
      Me.mstrStreamName = ""
      Me.mstrCondenserName = ""
      Me.mstrSuperchargerName = ""

      Me.mobjNTUCalculator = New NTUCalculator

      Me.mboolUseNTUMethod = False
    End Sub
#End Region

#Region " Object Method Overrides "
    Public Overrides Function Equals(ByVal other As Object) As Boolean
      ' TypeOf on Nothing is False, so a Nothing argument already returns here.
      If Not TypeOf (other) Is Desuperheater Then
        Return False
      End If
      Dim otherDesuperheater As Desuperheater = CType(other, Desuperheater)

      If other Is Nothing Then Return False
      If Not Object.Equals(MyBase.Name, other.Name) Then Return False
      If Not Me.EquipmentType.Equals(other.EquipmentType) Then Return False

      If Not Me.mdblDeltaTHX.Equals(otherDesuperheater.DeltaTHX) Then Return False
      If Not Object.Equals(mstrStreamName, otherDesuperheater.mstrStreamName) Then Return False

      If Not Object.Equals(Me.mstrCondenserName, otherDesuperheater.CondenserName) Then Return False
      If Not Object.Equals(Me.SuperchargerName, otherDesuperheater.SuperchargerName) Then Return False

      ' The NTU calculator is compared only when this instance has one.
      If Me.mobjNTUCalculator IsNot Nothing Then
        If Not Me.mobjNTUCalculator.Equals(otherDesuperheater.NTUCalculator) Then Return False
      End If

      ' Calculated results take no part in equality; only inputs and links are compared.
      If Not Object.Equals(Me.mboolUseNTUMethod, otherDesuperheater.UseNTUMethod) Then Return False

      Return MyBase.Equals(other)
    End Function

    ''' <remarks>
    ''' System.Object.GetHashCode override is rarely necessary.
    ''' t is supposed to be a checksum for object equality.
    ''' It's supposed to change when the object values change.
    '''  http://stackoverflow.com/questions/7144337/equals-and-gethashcode-methods-in-net
    ''' </remarks>
    Public Overrides Function GetHashCode() As Integer
      ' The names are hashed directly, so these fields are expected to hold strings rather than
      ' Nothing.
      Dim hash As Integer = MyBase.GetHashCode() Xor Me.mdblDeltaTHX.GetHashCode() Xor _
                            Me.mstrStreamName.GetHashCode() Xor _
                            Me.mstrCondenserName.GetHashCode() Xor _
                            Me.mstrSuperchargerName.GetHashCode() Xor _
                            Me.mboolUseNTUMethod.GetHashCode()
      If Me.mobjNTUCalculator IsNot Nothing Then
        hash = hash Xor Me.mobjNTUCalculator.GetHashCode
      End If

      If Me.mobjDesuperheaterResults IsNot Nothing Then
        hash = hash Xor Me.mobjDesuperheaterResults.GetHashCode
      End If

      Return hash
    End Function

    Public Overrides Function AreInputValid() As Boolean
      ' Only the approach temperature is checked; names and NTU settings are not validated here.
      If Not Units.UnitUtil.AreValidNumbers(Me.mdblDeltaTHX) Then Return False
      Return True
    End Function

    Public Shared Function GetDecimalPrecision(ByVal InputType As enumDesuperheater) As Integer
      Dim intReturn As Integer = 0
      Select Case InputType
        'Afficher les decimals nécessaires pour éviter le message d'erreur
        ' de GoWPF   'System.ArgumentException is unhandled by user code
        'Message=Value of '0.99999999999999999999999999999' is not valid for 'FractionDigits'.
        'Parameter name: FractionDigits
        Case enumDesuperheater.MinimumTemperatureApproach
          ' The approach is shown with one decimal; every other field gets 0.
          intReturn = 1
      End Select
      Return intReturn
    End Function

    Public Function IsFieldVisible(ByVal Field As enumDesuperheater) As Boolean
      Select Case Field
        Case enumDesuperheater.MinimumTemperatureApproach
          ' The approach field is hidden while the NTU method is selected; every other field is
          ' always visible.
          If mboolUseNTUMethod Then Return False
      End Select
      Return True
    End Function

    Public Overrides Function ToString() As String
      Return MyBase.Name
    End Function
    Public Overrides Function Clone() As Object
      ' A clone keeps the stream, condenser and supercharger links.
      Return New Desuperheater(Me, True)
    End Function
#End Region


    Public Shared Function IsDesuperheater(ByVal Equipment As Framework.BaseFramework.BaseEquipment) As Boolean
      ' Nothing is never a desuperheater.
      If Equipment Is Nothing Then Return False
      If TypeOf Equipment Is Desuperheater Then Return True
      Return False
    End Function

  End Class

End Namespace
