' Defines the choices and column identifiers used by the pinch analysis, converts some of those
' choices to and from their localized display text, and holds two records for diagnosis results.
' Each ToString function looks up its text with ResourcesUtil.GetString. Each Parse function
' compares its input against the same lookups, so a choice survives a round trip only while the
' resources return distinct texts. structExchangerDiagnosis copies one exchanger's name, stream
' names, duty and check state along with its cross-pinch and match-penalty figures, and it can
' convert itself to HeatExchanger.structExchanger.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchI
Public Module AnalysisType
#Region " ENUMS "

    ''' <summary>
    ''' ExistingPlant is 0, so an unassigned value and a failed ParseAnalysisType both mean
    ''' ExistingPlant.
    ''' </summary>
    Public Enum enumAnalysisType
        ExistingPlant = 0
        StreamOnly = 1
    End Enum
    Public Enum enumDutyType
        GlobalContribution = 0
        IndividualContribution = 1
    End Enum
    ''' <summary>
    ''' Has one member for each DiagnosisResults field, with None as 0. NonRequiredEffluentHeat
    ''' takes the last number, 19, even though it sits earlier in DiagnosisResults.
    ''' </summary>
    Public Enum enumAnalysisResults
        None = 0
        PinchTemperature = 1
        ColdPinchTemperature = 2
        HotPinchTemperature = 3
        MinimumTemperatureApproach = 4
        MinimumTemperatureForHotUtilityUsage = 5
        MaximumTemperatureForColdUtilityUsage = 6
        MinimumUtilityConsumption = 7
        MinimumHotUtility = 8
        Penalty = 9
        MinimumColdUtility = 10
        HeatRecoveryPotentialFromEffluent = 11
        ScopeExcludingEffluent = 12
        ScopeIncludingEffluent = 13
        HeatRecovered = 14
        HotUtilityLoad = 15
        ColdUtilityLoad = 16
        TotalHotStreamLoad = 17
        TotalColdStreamLoad = 18
        NonRequiredEffluentHeat = 19
    End Enum
    ''' <summary>
    ''' Identifies the columns of an exchanger listing: Duty, then the name, Tin, Tout, DTMin and
    ''' fluid type of the hot side and of the cold side.
    ''' </summary>
    Public Enum enumExchanger
        None = 0
        Duty = 1
        HotStreamName = 2
        HotTin = 3
        HotTout = 4
        HotDTMin = 5
        HotFluidType = 6
        ColdStreamName = 7
        ColdTin = 8
        ColdTout = 9
        ColdDTMin = 10
        ColdFluidType = 11
    End Enum
    ''' <summary>
    ''' The detail mode adds efficiency, flow rate and specific heat, plus a steam pressure on the
    ''' hot side only.
    ''' </summary>
    Public Enum enumExchangerDetailMode
        None = 0
        Duty = 1
        Efficiency = 2
        HotTin = 3
        HotTout = 4
        HotFlowRate = 5
        HotSpecificHeat = 6
        HotSteamPressure = 7
        ColdTin = 8
        ColdTout = 9
        ColdFlowRate = 10
        ColdSpecificHeat = 11
    End Enum
    ''' <summary>
    ''' Uses the same columns as one side of enumExchanger, for a single stream.
    ''' </summary>
    Public Enum enumUnmatchedStream
        None = 0
        StreamName = 1
        Duty = 2
        Tin = 3
        Tout = 4
        DTMin = 5
        FluidType = 6
    End Enum
    Public Enum enumExtractionFilter
        None = 0
        ShowOnlyExtractedUtilities = 1
        HideExtractedUtilities = 2
    End Enum
    Public Enum enumModuleGlobal
        None = 0
        DeltaT = 1
    End Enum

#End Region

#Region " FUNCTIONS "

    ''' <summary>
    ''' Maps each analysis type to its resource text. Any value outside the enum gets the
    ''' ExistingPlant text, so ParseAnalysisType turns it back into ExistingPlant.
    ''' </summary>
    Function AnalysisTypeToString(ByVal AnalysisType As enumAnalysisType) As String
        Select Case AnalysisType
            Case enumAnalysisType.ExistingPlant
                Return ResourcesUtil.GetString(7142)
            Case enumAnalysisType.StreamOnly
                Return ResourcesUtil.GetString(7101)
            Case Else
                Return ResourcesUtil.GetString(7142)
        End Select
    End Function
    ''' <summary>
    ''' Select Case compares Name with the current resource texts. When nothing matches, no Return
    ''' runs and the function yields the enum default, 0, which is ExistingPlant.
    ''' </summary>
    Function ParseAnalysisType(ByVal Name As String) As enumAnalysisType
        Select Case Name
            Case AnalysisTypeToString(enumAnalysisType.ExistingPlant)
                Return enumAnalysisType.ExistingPlant
            Case AnalysisTypeToString(enumAnalysisType.StreamOnly)
                Return enumAnalysisType.StreamOnly
        End Select
    End Function
    ''' <summary>
    ''' Values outside the enum fall back to the GlobalContribution text.
    ''' </summary>
    Function DutyTypeToString(ByVal DutyType As enumDutyType) As String
        Select Case DutyType
            Case enumDutyType.GlobalContribution
                Return ResourcesUtil.GetString(7102)
            Case enumDutyType.IndividualContribution
                Return ResourcesUtil.GetString(7103)
            Case Else
                Return ResourcesUtil.GetString(7102)
        End Select
    End Function
    ''' <summary>
    ''' As in ParseAnalysisType, text that matches nothing falls through to the default, 0, which is
    ''' GlobalContribution.
    ''' </summary>
    Function ParseDutyType(ByVal Name As String) As enumDutyType
        Select Case Name
            Case DutyTypeToString(enumDutyType.GlobalContribution)
                Return enumDutyType.GlobalContribution
            Case DutyTypeToString(enumDutyType.IndividualContribution)
                Return enumDutyType.IndividualContribution
        End Select
    End Function
    ''' <summary>
    ''' Each filter has its own resource text, and values outside the enum reuse the None text.
    ''' </summary>
    Function ExtractionFilterToString(ByVal ExtractionFilter As enumExtractionFilter) As String
        Select Case ExtractionFilter
            Case enumExtractionFilter.None
                Return ResourcesUtil.GetString(7194)
            Case enumExtractionFilter.HideExtractedUtilities
                Return ResourcesUtil.GetString(7196)
            Case enumExtractionFilter.ShowOnlyExtractedUtilities
                Return ResourcesUtil.GetString(7195)
            Case Else
                Return ResourcesUtil.GetString(7194)
        End Select
    End Function
    ''' <summary>
    ''' Checks Hide, then ShowOnly, then None, and returns None for anything else, so the last two
    ''' branches give the same result. The comparison is exact and case-sensitive, and Value must
    ''' not be Nothing because Equals is called on it.
    ''' </summary>
    Function ParseExtractionFilter(ByVal Value As String) As enumExtractionFilter
        If Value.Equals(ExtractionFilterToString(enumExtractionFilter.HideExtractedUtilities)) Then
            Return enumExtractionFilter.HideExtractedUtilities
        ElseIf Value.Equals(ExtractionFilterToString(enumExtractionFilter.ShowOnlyExtractedUtilities)) Then
            Return enumExtractionFilter.ShowOnlyExtractedUtilities
        ElseIf Value.Equals(ExtractionFilterToString(enumExtractionFilter.None)) Then
            Return enumExtractionFilter.None
        Else
            Return enumExtractionFilter.None
        End If
    End Function

#End Region

#Region " STRUCTURES "

    ''' <summary>
    ''' A plain record of a scope figure and the current hot and cold utility loads, stored as bare
    ''' Decimals with no unit attached.
    ''' </summary>
    Public Structure ScopeAndCurrentUtilityLoad
        Dim Scope As Decimal
        Dim CurrentHotUtilityLoad As Decimal
        Dim CurrentColdUtilityLoad As Decimal
    End Structure
    ''' <summary>
    ''' Ordered through IComparable by Name alone, using String.CompareTo, which is
    ''' culture-sensitive.
    ''' </summary>
    Public Structure structExchangerDiagnosis
        Implements IComparable(Of structExchangerDiagnosis)
        Public Name As String
        Private marrDefaultUnits As GalviNor.Util.Collections.SerializableSortedList(Of Units.enumUnitType, Units.AUnit)
        Public CrossPinch As Decimal
        Public HotStreamName As String
        Public ColdStreamName As String
        Public MatchPenalty As Decimal
        Public Duty As GalviNor.Units.HeatLoad
        Public IsChecked As Boolean
        Public ContainEffluentStream As Boolean
        Public ContainUnmatchedEffluentStream As Boolean
        Public Comment As String
        'Constructors
        Sub New(ByVal He As HeatExchanger.HeatExchanger)
            Name = He.Name
            CrossPinch = Nothing
            HotStreamName = He.HotStreamName
            ColdStreamName = He.ColdStreamName
            Duty = He.Duty.Clone
            MatchPenalty = Nothing
            IsChecked = He.AnalysisChecked
        End Sub
        ''' <summary>
        ''' Converts the cross-pinch and match-penalty loads to plain Decimals in the heat-load unit
        ''' stored in DefaultUnits under enumUnitType.HeatLoad, so that key must be present.
        ''' </summary>
        Sub New(ByVal He As HeatExchanger.HeatExchanger,
                ByVal objCrossPinch As Units.HeatLoad,
                ByVal objMatchPenalty As Units.HeatLoad,
                ByVal DefaultUnits As GalviNor.Util.Collections.SerializableSortedList(Of Units.enumUnitType, Units.AUnit),
                ByVal ContainEffluentStream As Boolean,
                ByVal ContainUnmatchedEffluentStream As Boolean)
            Name = He.Name
            marrDefaultUnits = DefaultUnits
            CrossPinch = objCrossPinch.Value(DefaultUnits(Units.enumUnitType.HeatLoad))
            HotStreamName = He.HotStreamName
            ColdStreamName = He.ColdStreamName
            Duty = He.Duty.Clone
            MatchPenalty = objMatchPenalty.Value(DefaultUnits(Units.enumUnitType.HeatLoad))
            IsChecked = He.AnalysisChecked
            Me.ContainEffluentStream = ContainEffluentStream
            Me.ContainUnmatchedEffluentStream = ContainUnmatchedEffluentStream
            Comment = He.Comment
        End Sub
        ''' <summary>
        ''' Copies every public field except Comment, which stays Nothing. Duty is assigned
        ''' directly, not cloned.
        ''' </summary>
        Sub New(ByVal He As structExchangerDiagnosis)
            Name = He.Name
            CrossPinch = He.CrossPinch
            HotStreamName = He.HotStreamName
            ColdStreamName = He.ColdStreamName
            Duty = He.Duty
            MatchPenalty = He.MatchPenalty
            IsChecked = He.IsChecked
            ContainEffluentStream = He.ContainEffluentStream
            ContainUnmatchedEffluentStream = He.ContainUnmatchedEffluentStream
        End Sub
        'Public Functions
        Function ToStructExchanger() As Framework.HeatExchange.HeatExchanger.structExchanger
            Return New Framework.HeatExchange.HeatExchanger.structExchanger With {.Selected = IsChecked,
                      .ExchangerName = Name,
                      .CrossPinch = CrossPinch,
                      .HotStreamName = HotStreamName,
                      .ColdStreamName = ColdStreamName,
                      .Duty = Duty.Value(Units.HeatLoad.Unit.KiloWatt),
                      .MatchPenalty = MatchPenalty,
                      .ContainEffluentStream = ContainEffluentStream,
                      .ContainUnmatchedEffluentStream = ContainUnmatchedEffluentStream,
                      .Comment = Comment}
        End Function
        ''' <summary>
        ''' Builds a one-line summary with the duty in kilowatts. CrossPinch and MatchPenalty are
        ''' appended as plain numbers with no unit.
        ''' </summary>
        Function ToString() As String
            Dim strValue As String = Name
            strValue &= " ColdName: " & ColdStreamName
            strValue &= " HotName: " & HotStreamName
            strValue &= " Cross: " & CrossPinch
            strValue &= " Match: " & MatchPenalty
            strValue &= " Duty: " & Duty.Value(Units.HeatLoad.Unit.KiloWatt)
            Return strValue
        End Function
        'Interface Functions
        Public Function CompareTo(other As structExchangerDiagnosis) As Integer Implements IComparable(Of structExchangerDiagnosis).CompareTo
            Return Compare(Me, other)
        End Function
        ''' <summary>
        ''' Compares by Name only, so two records with the same name compare equal. A Nothing Name
        ''' in x raises an exception.
        ''' </summary>
        Shared Function Compare(ByVal x As structExchangerDiagnosis, ByVal y As structExchangerDiagnosis) As Integer
            Return x.Name.CompareTo(y.Name)
        End Function

    End Structure


#End Region

End Module
End Namespace
