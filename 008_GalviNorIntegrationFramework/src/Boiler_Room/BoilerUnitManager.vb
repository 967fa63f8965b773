' Keeps a default unit for each field of each boiler-room equipment kind, as one sorted list per
' kind keyed by that kind's field enum. Callers go through GetUnitFor and SetUnitFor. Each
' switches on the equipment type and passes the integer field to a per-kind getter or setter. The
' room, scenario and results types all share the results list. GetUnitFor builds every list on
' first use by calling InitializeUnits, guarded by the initialized flag. SetUnitFor does not check
' that flag.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Units
Imports enumBlowdown = GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.enumBlowdown
Imports AirSteam.Units
Imports GalviNor.Util.Collections
Namespace Boiler_Room
	Partial Public Class BoilerUnitManager
		Inherits AUnitManager
#Region " Fields "
		''' <summary>
		''' Blowdown field-to-unit map. InitializeBlowdownUnits rebuilds it with one entry per
		''' listed blowdown field, each holding a Nothing unit.
		''' </summary>
		Private marrBlowdownDefaultUnits As SerializableSortedList(Of GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.enumBlowdown, AMeasure)
		Private marrBoilerDefaultUnits As SerializableSortedList(Of Boiler_System.FunctionsGeneralesBoiler.enumBoiler, AMeasure)
		''' <summary>
		''' Keyed by the same boiler fields as marrBoilerDefaultUnits, but typed to Humidity values
		''' rather than AMeasure.
		''' </summary>
		Private marrBoilerHumidityDefaultUnits As SerializableSortedList(Of Boiler_System.FunctionsGeneralesBoiler.enumBoiler, AirSteam.Units.Humidity)
		Private mobjwaterHeaterHumidityUnits As Humidity
		Private marrCombustionDefaultUnits As SerializableSortedList(Of GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System.enumCombustionAirFields, AMeasure)
		Private marrBoilerResultsDefaultUnits As SerializableSortedList(Of Boilerroom_System.enumBoilerResults, AMeasure)
		Private marrDeaeratorDefaultUnits As SerializableSortedList(Of Deaerator_System.enumDeaerator, AMeasure)
		Private marrEconomizerDefaultUnits As SerializableSortedList(Of Economizer_System.enumEconomizer, AMeasure)
		Private marrFlashCondenserDefaultUnits As SerializableSortedList(Of FlashCondenser_System.enumFlashCondenser, AMeasure)
		Private marrWaterHeaterDefaultUnits As SerializableSortedList(Of WaterHeater_System.enumWaterHeater, AMeasure)
		''' <summary>
		''' GetUnitFor reads this flag. It stays False until InitializeUnits runs, so the maps are
		''' built lazily on the first lookup rather than in the constructors.
		''' </summary>
		Private mboolInitialized As Boolean = False
#End Region
#Region " Events & EventHandlers "
		Public Event DefaultValueChanged As DefaultValueChangedEventHandler
#End Region
#Region " Properties "
		''' <summary>
		''' Like the other list properties, this hands out and replaces the live list itself. Edits
		''' made through the returned list change what later lookups read. A later InitializeUnits
		''' call swaps in a fresh blowdown list, which drops anything assigned here.
		''' </summary>
		Public Property BlowdownUnits() As SerializableSortedList(Of GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.enumBlowdown, AMeasure)
			Get
				Return marrBlowdownDefaultUnits
			End Get
			Set(ByVal value As SerializableSortedList(Of GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.enumBlowdown, AMeasure))
				marrBlowdownDefaultUnits = value
			End Set
		End Property
		Public Property BoilerUnits() As SerializableSortedList(Of Boiler_System.FunctionsGeneralesBoiler.enumBoiler, AMeasure)
			Get
				Return marrBoilerDefaultUnits
			End Get
			Set(ByVal value As SerializableSortedList(Of Boiler_System.FunctionsGeneralesBoiler.enumBoiler, AMeasure))
				marrBoilerDefaultUnits = value
			End Set
		End Property
		Public Property CombustionUnits() As SerializableSortedList(Of GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System.enumCombustionAirFields, AMeasure)
			Get
				Return marrCombustionDefaultUnits
			End Get
			Set(ByVal value As SerializableSortedList(Of GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System.enumCombustionAirFields, AMeasure))
				marrCombustionDefaultUnits = value
			End Set
		End Property
		Public Property DeaeratorUnits() As SerializableSortedList(Of Deaerator_System.enumDeaerator, AMeasure)
			Get
				Return marrDeaeratorDefaultUnits
			End Get
			Set(ByVal value As SerializableSortedList(Of Deaerator_System.enumDeaerator, AMeasure))
				marrDeaeratorDefaultUnits = value
			End Set
		End Property
		Public Property EconomizerUnits() As SerializableSortedList(Of Economizer_System.enumEconomizer, AMeasure)
			Get
				Return marrEconomizerDefaultUnits
			End Get
			Set(ByVal value As SerializableSortedList(Of Economizer_System.enumEconomizer, AMeasure))
				marrEconomizerDefaultUnits = value
			End Set
		End Property
		Public Property FlashCondenserUnits() As SerializableSortedList(Of FlashCondenser_System.enumFlashCondenser, AMeasure)
			Get
				Return marrFlashCondenserDefaultUnits
			End Get
			Set(ByVal value As SerializableSortedList(Of FlashCondenser_System.enumFlashCondenser, AMeasure))
				marrFlashCondenserDefaultUnits = value
			End Set
		End Property
		Public Property BoilerResults() As SerializableSortedList(Of Boilerroom_System.enumBoilerResults, AMeasure)
			Get
				Return marrBoilerResultsDefaultUnits
			End Get
			Set(ByVal value As SerializableSortedList(Of Boilerroom_System.enumBoilerResults, AMeasure))
				marrBoilerResultsDefaultUnits = value
			End Set
		End Property
		Public Property WaterHeaterUnits() As SerializableSortedList(Of WaterHeater_System.enumWaterHeater, AMeasure)
			Get
				Return marrWaterHeaterDefaultUnits
			End Get
			Set(ByVal value As SerializableSortedList(Of WaterHeater_System.enumWaterHeater, AMeasure))
				marrWaterHeaterDefaultUnits = value
			End Set
		End Property
		Public Property BoilerHumidityUnits() As SerializableSortedList(Of Boiler_System.FunctionsGeneralesBoiler.enumBoiler, AirSteam.Units.Humidity)
			Get
				Return Me.marrBoilerHumidityDefaultUnits
			End Get
			Set(ByVal value As SerializableSortedList(Of Boiler_System.FunctionsGeneralesBoiler.enumBoiler, AirSteam.Units.Humidity))
				Me.marrBoilerHumidityDefaultUnits = value
			End Set
		End Property
		''' <summary>
		''' Setting this to False makes the next GetUnitFor rebuild every map. Setting it to True
		''' first makes GetUnitFor skip initialization, so the getters only see lists supplied
		''' through the properties.
		''' </summary>
		Public Property IsInitialized() As Boolean
			Get
				Return mboolInitialized
			End Get
			Set(ByVal value As Boolean)
				mboolInitialized = value
			End Set
		End Property
#End Region
#Region " Constructor "
		''' <summary>
		''' Runs the base's parameterless constructor, so no BaseMainController is passed to the
		''' base.
		''' </summary>
		Public Sub New()
		End Sub
		Public Sub New(ByVal MainController As BaseMainController)
			MyBase.New(MainController)
		End Sub
#End Region
#Region " AUnitManager Members "
		''' <summary>
		''' Resolves the unit for one field of one equipment kind. It first ensures the maps exist,
		''' then picks the per-kind getter from the equipment type. For example, BOILERROOM and
		''' BOILERROOMRESULTS with the same field read the same results map. Any other equipment
		''' type gets Nothing, so callers must handle a missing unit.
		''' </summary>
		Public Overrides Function GetUnitFor(ByVal EquipmentType As BaseEquipmentType, ByVal Field As Integer) As AUnit

			' Only the first call after construction, or after IsInitialized is reset to False,
			' builds the maps. Later calls reuse them.
			If Not mboolInitialized Then Me.InitializeUnits()

			Select Case EquipmentType
				Case BaseEquipmentType.BLOWDOWN
					Return GetBlowdownUnits(Field)
				Case BaseEquipmentType.BOILER
					Return GetBoilerUnits(Field)
				Case BaseEquipmentType.COMBUSTIONAIR
					Return GetCombustionUnits(Field)
				Case BaseEquipmentType.DEAERATOR
					Return GetDeaeratorUnits(Field)
				Case BaseEquipmentType.ECONOMIZER
					Return GetEconomizerUnits(Field)
				Case BaseEquipmentType.FLASHCONDENSER
					Return GetFlashCondenserUnits(Field)
				' These three kinds share one field map. A unit set through any of them is seen by
				' the other two.
				Case BaseEquipmentType.BOILERROOM, BaseEquipmentType.BOILERROOMSCENARIO, BaseEquipmentType.BOILERROOMRESULTS
					Return GetBoilerResultsUnits(Field)
				Case BaseEquipmentType.WATERHEATER
					Return GetWaterHeaterUnits(Field)
				Case Else
					Return Nothing
			End Select
		End Function


		''' <summary>
		''' The flag is set before any map is built. A GetUnitFor call made while the maps are being
		''' filled therefore does not start InitializeUnits again. The per-kind initializers run in
		''' a fixed order, but each fills only its own map.
		''' </summary>
		Public Overrides Sub InitializeUnits()
			mboolInitialized = True
			InitializeBlowdownUnits()
			InitializeBoilerUnits()
			InitializeBoilerResultsUnits()
			InitializeCombustionUnits()
			InitializeDeaeratorUnits()
			InitializeEconomizerUnits()
			InitializeFlashcondenserUnits()
			InitializeWaterheaterUnits()
		End Sub

		''' <summary>
		''' Routes a unit to the per-kind setter using the same type grouping as GetUnitFor. It
		''' never triggers initialization, so the target maps must already exist, either through
		''' InitializeUnits or through the properties. If a first GetUnitFor comes after that, it
		''' rebuilds the blowdown and combustion maps and replaces units set here.
		''' </summary>
		Public Overrides Sub SetUnitFor(ByVal EquipmentType As BaseEquipmentType, ByVal Field As Integer, ByVal Value As AUnit)
			Select Case EquipmentType
				Case BaseEquipmentType.BLOWDOWN
					SetBlowdownUnits(Field, Value)
				Case BaseEquipmentType.BOILER
					SetBoilerUnits(Field, Value)
				Case BaseEquipmentType.COMBUSTIONAIR
					SetCombustionUnits(Field, Value)
				Case BaseEquipmentType.DEAERATOR
					SetDeaeratorUnits(Field, Value)
				Case BaseEquipmentType.ECONOMIZER
					SetEconomizerUnits(Field, Value)
				Case BaseEquipmentType.FLASHCONDENSER
					SetFlashCondenserUnits(Field, Value)
				Case BaseEquipmentType.BOILERROOM, BaseEquipmentType.BOILERROOMSCENARIO, BaseEquipmentType.BOILERROOMRESULTS
					SetBoilerResultsUnits(Field, Value)
				Case BaseEquipmentType.WATERHEATER
					SetWaterHeaterUnits(Field, Value)
				' Equipment types with no map are ignored without raising an error.
				Case Else

			End Select
		End Sub

#End Region
#Region " Initialize "
		Private Sub InitializeBlowdownUnits()
			' A new list is created on every call instead of clearing the old one. Any list handed
			' out earlier through BlowdownUnits keeps its old contents and is no longer the one
			' lookups use.
			marrBlowdownDefaultUnits = New SerializableSortedList(Of GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.enumBlowdown, AMeasure)
			' Each field is added with a Nothing value, so it has a key in the map before any unit
			' is chosen for it.
			marrBlowdownDefaultUnits.Add(enumBlowdown.BlowdownFinalTemperature, Nothing)
			marrBlowdownDefaultUnits.Add(enumBlowdown.BlowdownFlowrate, Nothing)
			marrBlowdownDefaultUnits.Add(enumBlowdown.EnergyAvailableAfterFlash, Nothing)
			marrBlowdownDefaultUnits.Add(enumBlowdown.EnergyAvailableFlashSteam, Nothing)
			marrBlowdownDefaultUnits.Add(enumBlowdown.Flowrate, Nothing)
			marrBlowdownDefaultUnits.Add(enumBlowdown.HeatRecoveredFlash, Nothing)
			marrBlowdownDefaultUnits.Add(enumBlowdown.HeatRecoveredWater, Nothing)
			marrBlowdownDefaultUnits.Add(enumBlowdown.InitialTemperature, Nothing)
			marrBlowdownDefaultUnits.Add(enumBlowdown.LMTD, Nothing)
			marrBlowdownDefaultUnits.Add(enumBlowdown.RemainingEnergyAvailableFlash, Nothing)
			marrBlowdownDefaultUnits.Add(enumBlowdown.RemainingEnergyAvailableWater, Nothing)
			marrBlowdownDefaultUnits.Add(enumBlowdown.TemperatureBeforeHeatRecovery, Nothing)
			marrBlowdownDefaultUnits.Add(enumBlowdown.ProcessStreamFinalTemperature, Nothing)
			marrBlowdownDefaultUnits.Add(enumBlowdown.ProcessStreamFlowrate, Nothing)
			marrBlowdownDefaultUnits.Add(enumBlowdown.ProcessStreamInitialTemperature, Nothing)
		End Sub

		Private Sub InitializeCombustionUnits()
			' Only these five combustion fields get entries. Like the blowdown map, the list is
			' replaced on each call, and every value starts as Nothing.
			marrCombustionDefaultUnits = New SerializableSortedList(Of GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System.enumCombustionAirFields, AMeasure)
			marrCombustionDefaultUnits.Add(BoilerCombustion_System.enumCombustionAirFields.EconomizerAirFinalTemperature, Nothing)
			marrCombustionDefaultUnits.Add(BoilerCombustion_System.enumCombustionAirFields.EconomizerFluegasFinalTemperature, Nothing)
			marrCombustionDefaultUnits.Add(BoilerCombustion_System.enumCombustionAirFields.OtherHeatRecoveryFinalTemperature, Nothing)
			marrCombustionDefaultUnits.Add(BoilerCombustion_System.enumCombustionAirFields.SteamPreheatingFinalTemperature, Nothing)
			marrCombustionDefaultUnits.Add(BoilerCombustion_System.enumCombustionAirFields.SteamPreheatingFlowrate, Nothing)
		End Sub

#End Region
#Region " Setter "

#End Region

	End Class
End Namespace
