Namespace HeatExchange.PinchII.Model

    ''' <summary>
    ''' Display settings for retrofit options. They add composite curves, network and match penalty
    ''' toggles to the base summary settings.
    ''' </summary>
    Public Class RetrofitOptionsSettings
        Inherits ResultsSummarySettings

#Region "Properties"

        Private _CompositeCurvesVisibility As Boolean
        ''' <summary>
        ''' Determines whether to show the CompositeCurves or not in the designs
        ''' </summary>
        ''' <value>
        '''   <c>true</c> if results detailed should be shown; otherwise, <c>false</c>.
        ''' </value>
        ''' <remarks></remarks>
        Public Property CompositeCurvesVisibility As Boolean
            Get
                Return Me._CompositeCurvesVisibility
            End Get
            Set(ByVal value As Boolean)
                Me._CompositeCurvesVisibility = value
                ' The notification is sent on every set, even when the value does not change.
                Me.NotifyPropertyChanged("CompositeCurvesVisibility")
            End Set
        End Property

        Private _HeatExchangerNetworkVisibility As Boolean
        ''' <summary>
        ''' Gets or sets a value indicating whether to show the HeatExchangerNetwork in the designs
        ''' </summary>
        ''' <value>
        '''   <c>true</c> if results detailed should be shown; otherwise, <c>false</c>.
        ''' </value>
        ''' <remarks></remarks>
        Public Property HeatExchangerNetworkVisibility As Boolean
            Get
                Return Me._HeatExchangerNetworkVisibility
            End Get
            Set(ByVal value As Boolean)
                Me._HeatExchangerNetworkVisibility = value
                Me.NotifyPropertyChanged("HeatExchangerNetworkVisibility")
            End Set
        End Property

        Private _MatchPenaltyVisibility As Boolean
        ''' <summary>
        ''' Determines whether to show the MatchPenalities or not in the designs
        ''' </summary>
        ''' <value>
        '''   <c>true</c> if results detailed should be shown; otherwise, <c>false</c>.
        ''' </value>
        ''' <remarks></remarks>
        Public Property MatchPenaltyVisibility As Boolean
            Get
                Return Me._MatchPenaltyVisibility
            End Get
            Set(ByVal value As Boolean)
                Me._MatchPenaltyVisibility = value
                Me.NotifyPropertyChanged("MatchPenaltyVisibility")
            End Set
        End Property

#End Region 'Properties

#Region "Constructor"

        Public Sub New()
            ' New settings start in the thermodynamic preset.
            Me.ApplyDefaultThermodynamicSettings()
        End Sub

#End Region 'Constructor

#Region "Methodes"
        ''' <summary>
        ''' The economic preset turns on the capital, payback, annual cost, total area and utility
        ''' cost results. Each preset sets every property, so switching modes overwrites any earlier
        ''' user choices.
        ''' </summary>
        Public Overrides Sub ApplyDefaultEconomicSettings()
            '' Base Class
            Me.AdditionnalAreaVisibility = False
            Me.CapitalAndInstallationCostVisibility = True
            Me.ColdUtilitySavings = UtilitySavings.EnergyUnit
            Me.ColdUtilitySavingsVisibility = True
            Me.ColdUtilityVisibility = True
            Me.CrossPinchVisibility = True
            Me.HotUtilitySavings = UtilitySavings.EnergyUnit
            Me.HotUtilitySavingsVisibility = True
            Me.HotUtilityVisibility = True
            Me.NumberOfNewHxVisibility = True
            Me.NumberOfModifiedHxVisibility = True
            Me.PaybackPeriodCostVisibility = True
            Me.TotalNumberOfExchangersVisibility = False
            Me.TotalAnnualCostVisibility = True
            Me.TotalAreaVisibility = True
            Me.UtilityCostVisibility = True
            '' Current Class
            Me.MatchPenaltyVisibility = True
            Me.HeatExchangerNetworkVisibility = True
            Me.CompositeCurvesVisibility = True
            Me.IsEconomicMode = True
        End Sub

        ''' <summary>
        ''' The thermodynamic preset hides all cost-related results. Utility savings are shown in
        ''' energy units in both presets.
        ''' </summary>
        Public Overrides Sub ApplyDefaultThermodynamicSettings()
            '' Base Class
            Me.AdditionnalAreaVisibility = False
            Me.CapitalAndInstallationCostVisibility = False
            Me.ColdUtilitySavings = UtilitySavings.EnergyUnit
            Me.ColdUtilitySavingsVisibility = True
            Me.ColdUtilityVisibility = True
            Me.CrossPinchVisibility = True
            Me.HotUtilitySavings = UtilitySavings.EnergyUnit
            Me.HotUtilitySavingsVisibility = True
            Me.HotUtilityVisibility = True
            Me.NumberOfNewHxVisibility = True
            Me.NumberOfModifiedHxVisibility = True
            Me.PaybackPeriodCostVisibility = False
            Me.TotalAnnualCostVisibility = False
            Me.TotalAreaVisibility = False
            Me.TotalNumberOfExchangersVisibility = False
            Me.UtilityCostVisibility = False
            '' Current Class
            Me.MatchPenaltyVisibility = True
            Me.HeatExchangerNetworkVisibility = True
            Me.CompositeCurvesVisibility = True
            Me.IsEconomicMode = False
        End Sub
#End Region 'Methodes

    End Class

End Namespace
