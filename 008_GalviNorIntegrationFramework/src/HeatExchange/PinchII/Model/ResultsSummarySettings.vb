' Holds which columns and utility-savings display modes the results summary table shows, as
' bindable properties that raise PropertyChanged with their own name when set. Two preset methods
' switch every flag at once between a thermodynamic layout and an economic layout that also turns
' on the cost columns; the constructor applies the thermodynamic one. UtilitySavingsCollection,
' the dictionary of savings modes with their display text, is built lazily from localized strings.
' Which modes it holds depends on UtilityCostVisibility at build time, so both presets clear it to
' force a rebuild on the next read.
Imports System
Imports System.ComponentModel
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' Class for keeping of all display column settings
    ''' of the Summary Table
    ''' </summary>

    Public Class ResultsSummarySettings
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Resource identifiers passed to ResourcesUtil.GetString to fetch the display text for
        ''' each UtilitySavings entry in UtilitySavingsCollection.
        ''' </summary>
        Private Const STR_COST_SAVINGS As Integer = 13343
        Private Const STR_ENERGY_UNITS As Integer = 13344
        Private Const STR_PERCENT_BASE_CONSUMPTION As Integer = 13345
        Private Const STR_PERCENT_SCOPE As Integer = 13346

        ''' <summary>
        ''' Raised by NotifyPropertyChanged from every property setter, even when the new value
        ''' equals the old one, since no setter compares values.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Each setter stores the value and then notifies. The name passed must match the property
        ''' name exactly, or bound views will not refresh that property.
        ''' </summary>
        Public Property AdditionnalAreaVisibility As Boolean
            Get
                Return _AdditionnalAreaVisibility
            End Get
            Set(value As Boolean)
                _AdditionnalAreaVisibility = value
                NotifyPropertyChanged("AdditionnalAreaVisibility")
            End Set
        End Property
        Private _AdditionnalAreaVisibility As Boolean

        Public Property CapitalAndInstallationCostVisibility As Boolean
            Get
                Return _CapitalAndInstallationCostVisibility
            End Get
            Set(value As Boolean)
                _CapitalAndInstallationCostVisibility = value
                NotifyPropertyChanged("CapitalAndInstallationCostVisibility")
            End Set
        End Property
        Private _CapitalAndInstallationCostVisibility As Boolean

        ''' <summary>
        ''' Savings representation used for the cold utility column; both presets reset it to
        ''' EnergyUnit. The keys of UtilitySavingsCollection list the modes that have display text.
        ''' </summary>
        Public Property ColdUtilitySavings As UtilitySavings
            Get
                Return _ColdUtilitySavings
            End Get
            Set(value As UtilitySavings)
                _ColdUtilitySavings = value
                NotifyPropertyChanged("ColdUtilitySavings")
            End Set
        End Property
        Private _ColdUtilitySavings As UtilitySavings

        Public Property ColdUtilitySavingsVisibility As Boolean
            Get
                Return _ColdUtilitySavingsVisibility
            End Get
            Set(value As Boolean)
                _ColdUtilitySavingsVisibility = value
                NotifyPropertyChanged("ColdUtilitySavingsVisibility")
            End Set
        End Property
        Private _ColdUtilitySavingsVisibility As Boolean

        Public Property ColdUtilityVisibility As Boolean
            Get
                Return _ColdUtilityVisibility
            End Get
            Set(value As Boolean)
                _ColdUtilityVisibility = value
                NotifyPropertyChanged("ColdUtilityVisibility")
            End Set
        End Property
        Private _ColdUtilityVisibility As Boolean

        Public Property CrossPinchVisibility As Boolean
            Get
                Return _CrossPinchVisibility
            End Get
            Set(value As Boolean)
                _CrossPinchVisibility = value
                NotifyPropertyChanged("CrossPinchVisibility")
            End Set
        End Property
        Private _CrossPinchVisibility As Boolean

        Public Property HotUtilitySavings As UtilitySavings
            Get
                Return _HotUtilitySavings
            End Get
            Set(value As UtilitySavings)
                _HotUtilitySavings = value
                NotifyPropertyChanged("HotUtilitySavings")
            End Set
        End Property
        Private _HotUtilitySavings As UtilitySavings

        Public Property HotUtilitySavingsVisibility As Boolean
            Get
                Return _HotUtilitySavingsVisibility
            End Get
            Set(value As Boolean)
                _HotUtilitySavingsVisibility = value
                NotifyPropertyChanged("HotUtilitySavingsVisibility")
            End Set
        End Property
        Private _HotUtilitySavingsVisibility As Boolean

        Public Property HotUtilityVisibility As Boolean
            Get
                Return _HotUtilityVisibility
            End Get
            Set(value As Boolean)
                _HotUtilityVisibility = value
                NotifyPropertyChanged("HotUtilityVisibility")
            End Set
        End Property
        Private _HotUtilityVisibility As Boolean

        Public Property NumberOfNewHxVisibility As Boolean
            Get
                Return _NumberOfNewHxVisibility
            End Get
            Set(value As Boolean)
                _NumberOfNewHxVisibility = value
                NotifyPropertyChanged("NumberOfNewHxVisibility")
            End Set
        End Property
        Private _NumberOfNewHxVisibility As Boolean

        Public Property NumberOfModifiedHxVisibility As Boolean
            Get
                Return _NumberOfModifiedHxVisibility
            End Get
            Set(value As Boolean)
                _NumberOfModifiedHxVisibility = value
                NotifyPropertyChanged("NumberOfModifiedHxVisibility")
            End Set
        End Property
        Private _NumberOfModifiedHxVisibility As Boolean

        Public Property PaybackPeriodCostVisibility As Boolean
            Get
                Return _PaybackperiodCostVisibility
            End Get
            Set(value As Boolean)
                _PaybackperiodCostVisibility = value
                NotifyPropertyChanged("PaybackPeriodCostVisibility")
            End Set
        End Property
        Private _PaybackperiodCostVisibility As Boolean

        Public Property TotalAnnualCostVisibility As Boolean
            Get
                Return _TotalAnnualCostVisibility
            End Get
            Set(value As Boolean)
                _TotalAnnualCostVisibility = value
                NotifyPropertyChanged("TotalAnnualCostVisibility")
            End Set
        End Property
        Private _TotalAnnualCostVisibility As Boolean

        Public Property TotalAreaVisibility As Boolean
            Get
                Return _TotalAreaVisibility
            End Get
            Set(value As Boolean)
                _TotalAreaVisibility = value
                NotifyPropertyChanged("TotalAreaVisibility")
            End Set
        End Property
        Private _TotalAreaVisibility As Boolean

        Public Property TotalNumberOfExchangersVisibility As Boolean
            Get
                Return _TotalNumberOfExchangersVisibility
            End Get
            Set(value As Boolean)
                _TotalNumberOfExchangersVisibility = value
                NotifyPropertyChanged("TotalNumberOfExchangersVisibility")
            End Set
        End Property
        Private _TotalNumberOfExchangersVisibility As Boolean

        ''' <summary>
        ''' Besides showing the cost column, this flag decides whether CostSavings is included the
        ''' next time UtilitySavingsCollection is built. Changing it alone does not rebuild a
        ''' dictionary that already exists.
        ''' </summary>
        Public Property UtilityCostVisibility As Boolean
            Get
                Return _UtilityCostVisibility
            End Get
            Set(value As Boolean)
                _UtilityCostVisibility = value
                NotifyPropertyChanged("UtilityCostVisibility")
            End Set
        End Property
        Private _UtilityCostVisibility As Boolean

        ''' <summary>
        ''' Each preset sets this flag last, so a handler reacting to its notification already sees
        ''' every other flag and the cleared cache in their new state.
        ''' </summary>
        Public Property IsEconomicMode As Boolean
            Get
                Return _IsEconomicMode
            End Get
            Set(value As Boolean)
                _IsEconomicMode = value
                NotifyPropertyChanged("IsEconomicMode")
            End Set
        End Property
        Private _IsEconomicMode As Boolean

        ''' <summary>
        ''' Starts in the thermodynamic layout. Because ApplyDefaultThermodynamicSettings is
        ''' Overridable, a derived override runs here, before the derived class's own constructor
        ''' body.
        ''' </summary>
        Public Sub New()
            ApplyDefaultThermodynamicSettings()
        End Sub

        ''' <summary>
        ''' The argument is converted with CStr, so callers must pass the property name as a string
        ''' or as something convertible to one.
        ''' </summary>
        Protected Sub NotifyPropertyChanged(ByVal propertyName As Object)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(CStr(propertyName)))
        End Sub

        ''' <summary>
        ''' Built on the first read after construction or after a preset clears the cache; later
        ''' reads return the same instance. For example, after ApplyDefaultThermodynamicSettings,
        ''' UtilityCostVisibility is False, so the dictionary has three entries: EnergyUnit,
        ''' PercentageOfBaseCaseConsumption and PercentageOfScope. After
        ''' ApplyDefaultEconomicSettings it has four, adding CostSavings.
        ''' </summary>
        Public ReadOnly Property UtilitySavingsCollection As Dictionary(Of UtilitySavings, String)
            Get
                If (_UtilitySavingsCollection Is Nothing) Then
                    _UtilitySavingsCollection = New Dictionary(Of UtilitySavings, String)()
                    ' CostSavings is added only when UtilityCostVisibility is True at build time;
                    ' the other three modes are added in every case.
                    If UtilityCostVisibility Then _UtilitySavingsCollection.Add(UtilitySavings.CostSavings, ResourcesUtil.GetString(STR_COST_SAVINGS, LanguageSelection.Default))
                    ' The text is looked up once, at build time, and kept in the cached dictionary
                    ' until a preset clears it.
                    _UtilitySavingsCollection.Add(UtilitySavings.EnergyUnit, ResourcesUtil.GetString(STR_ENERGY_UNITS, LanguageSelection.Default))
                    _UtilitySavingsCollection.Add(UtilitySavings.PercentageOfBaseCaseConsumption, ResourcesUtil.GetString(STR_PERCENT_BASE_CONSUMPTION, LanguageSelection.Default))
                    _UtilitySavingsCollection.Add(UtilitySavings.PercentageOfScope, ResourcesUtil.GetString(STR_PERCENT_SCOPE, LanguageSelection.Default))
                End If
                Return _UtilitySavingsCollection
            End Get
        End Property
        Private _UtilitySavingsCollection As Dictionary(Of UtilitySavings, String)

        ''' <summary>
        ''' Differs from the thermodynamic preset only in showing the CapitalAndInstallationCost,
        ''' PaybackPeriodCost and UtilityCost columns and in setting IsEconomicMode. Both presets
        ''' reset both savings modes to EnergyUnit and hide AdditionnalArea, TotalAnnualCost,
        ''' TotalArea and TotalNumberOfExchangers.
        ''' </summary>
        Public Overridable Sub ApplyDefaultEconomicSettings()
            AdditionnalAreaVisibility = False
            CapitalAndInstallationCostVisibility = True
            ColdUtilitySavings = UtilitySavings.EnergyUnit
            ColdUtilitySavingsVisibility = True
            ColdUtilityVisibility = True
            CrossPinchVisibility = True
            HotUtilitySavings = UtilitySavings.EnergyUnit
            HotUtilitySavingsVisibility = True
            HotUtilityVisibility = True
            NumberOfNewHxVisibility = True
            NumberOfModifiedHxVisibility = True
            PaybackPeriodCostVisibility = True
            TotalAnnualCostVisibility = False
            TotalAreaVisibility = False
            TotalNumberOfExchangersVisibility = False
            UtilityCostVisibility = True
            ' Clearing the cache after UtilityCostVisibility is set to True makes the next read of
            ' UtilitySavingsCollection include CostSavings. No change notification is raised for
            ' the collection itself, so listeners see the new content only when they read the
            ' property again.
            _UtilitySavingsCollection = Nothing
            IsEconomicMode = True
        End Sub

        Public Overridable Sub ApplyDefaultThermodynamicSettings()
            AdditionnalAreaVisibility = False
            CapitalAndInstallationCostVisibility = False
            ColdUtilitySavings = UtilitySavings.EnergyUnit
            ColdUtilitySavingsVisibility = True
            ColdUtilityVisibility = True
            CrossPinchVisibility = True
            HotUtilitySavings = UtilitySavings.EnergyUnit
            HotUtilitySavingsVisibility = True
            HotUtilityVisibility = True
            NumberOfNewHxVisibility = True
            NumberOfModifiedHxVisibility = True
            PaybackPeriodCostVisibility = False
            TotalAnnualCostVisibility = False
            TotalAreaVisibility = False
            TotalNumberOfExchangersVisibility = False
            UtilityCostVisibility = False
            ' Drops the cached dictionary so that the next read omits CostSavings, now that
            ' UtilityCostVisibility is False.
            _UtilitySavingsCollection = Nothing
            IsEconomicMode = False
        End Sub

    End Class

End Namespace
