' Defines single-instance property validation rules for economics settings, streams, networks and
' editor calculators. Each rule's ValidateError casts the value to the one type it understands and
' returns localized error text, or an empty string when the value passes or is of another type.
' Every rule has a private constructor and a shared instance that GetValidator creates on first
' use and returns afterwards; the rules hold only constants, so one instance serves every caller.
' Error text is built with ResourcesUtil.GetString from resource IDs, often as a label followed by
' a "must be valid" suffix. ValidateMessage and ValidateWarning return an empty string in every
' rule here, so only errors are ever reported.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources.Wrappers
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util

Namespace HeatExchange.PinchII.Model.ValidationRules
    ''' <summary>
    ''' Validates the annualization factor only while it is entered directly, that is, while
    ''' IsAnnualizationFactorCalculated is False. When it is calculated, InterestRateRule and
    ''' ProjectLifeRule check its inputs instead, so exactly one side of this pair is active for a
    ''' given tool.
    ''' </summary>
    Public Class AnnualizationFactorRule
        Inherits WpfBinding.PropertyValidationRule

#Region "Strings ID"
        ''' <summary>
        ''' These are resource string IDs. The error is the label text followed directly by the
        ''' suffix text, with no separator added here.
        ''' </summary>
        Private Const STR_ANNUALIZATION As Integer = 13262
        Private Const STR_MUST_BE_VALID As Integer = 14176
#End Region

#Region "Constructor"

        'make sure no-one can create this class from outside
        Private Sub New()
        End Sub
#End Region

        Private Shared _Instance As AnnualizationFactorRule = Nothing

        ''' <summary>
        ''' Creates the instance lazily on the first call and returns the same object on later
        ''' calls. The private constructor forces all callers through this method.
        ''' </summary>
        Public Overloads Shared Function GetValidator() As AnnualizationFactorRule
            If _Instance Is Nothing Then
                _Instance = New AnnualizationFactorRule
            End If
            Return _Instance
        End Function

        Public Overloads Overrides Function ValidateError(ByRef Value As Object) As String
            ' TryCast yields Nothing for any other type, including a null value, and the rule then
            ' passes with an empty string.
            Dim item As EconomicsTool = TryCast(Value, EconomicsTool)

            If item Is Nothing Then Return ""

            If Not item.IsAnnualizationFactorCalculated Then
                ' Only numeric validity is tested here; the factor has no range limit in this
                ' rule.
                If Not IsValidNumber(item.AnnualizationFactor) Then
                    Return ResourcesUtil.GetString(STR_ANNUALIZATION) & _
                        ResourcesUtil.GetString(STR_MUST_BE_VALID)
                End If
            End If

            Return ""
        End Function


        ''' <summary>
        ''' This rule never produces messages or warnings, only errors.
        ''' </summary>
        Public Overloads Overrides Function ValidateMessage(ByVal Value As Object) As String
            Return ""
        End Function

        Public Overloads Overrides Function ValidateWarning(ByVal Value As Object) As String
            Return ""
        End Function

    End Class

    ''' <summary>
    ''' Availability is treated as a percentage, from 0 to 100 inclusive.
    ''' </summary>
    Public Class AvailabilityRule
        Inherits WpfBinding.PropertyValidationRule

#Region "Strings ID"
        Private Const STR_AVAILABILITY As Integer = 13267
        Private Const STR_MUST_BE_BETWEEN As Integer = 14173
        Private Const STR_MUST_BE_VALID As Integer = 14176
#End Region

#Region "Constructor"

        'make sure no-one can create this class from outside
        Private Sub New()
        End Sub
#End Region

        Private Shared _Instance As AvailabilityRule = Nothing

        Public Overloads Shared Function GetValidator() As AvailabilityRule
            If _Instance Is Nothing Then
                _Instance = New AvailabilityRule
            End If
            Return _Instance
        End Function

        Public Overloads Overrides Function ValidateError(ByRef Value As Object) As String
            Dim item As EconomicsTool = TryCast(Value, EconomicsTool)

            If item Is Nothing Then Return ""

            ' Validity is tested before the range, so a non-number gets the labelled "must be
            ' valid" text rather than the range text.
            If Not IsValidNumber(item.AvailabilityFactor) Then
                Return ResourcesUtil.GetString(STR_AVAILABILITY) & _
                    ResourcesUtil.GetString(STR_MUST_BE_VALID)
            End If

            ' Worked cases: 100 passes, while 100.5 or -1 return the range text. Unlike the
            ' validity error, the range text carries no property label.
            If item.AvailabilityFactor < 0 OrElse item.AvailabilityFactor > 100 Then Return ResourcesUtil.GetString(STR_MUST_BE_BETWEEN)
            Return ""
        End Function


        Public Overloads Overrides Function ValidateMessage(ByVal Value As Object) As String
            Return ""
        End Function

        Public Overloads Overrides Function ValidateWarning(ByVal Value As Object) As String
            Return ""
        End Function
    End Class

    ''' <summary>
    ''' Validates a PinchStream's DTMin for numeric validity only, through
    ''' Units.UnitUtil.IsValidNumber. No range is enforced here.
    ''' </summary>
    Public Class StreamDTMin
        Inherits WpfBinding.PropertyValidationRule

#Region "Strings ID"
        Private Const STR_INLET_MUST_BE_HIGHER_THAN_OUTLET As Integer = 14135
        Private Const STR_SPECIFY_FINAL_TEMPERATURE As Integer = 14150
        Private Const STR_DT_MIN As Integer = 13071
        Private Const STR_MUST_BE_VALID As Integer = 14176
#End Region

#Region "Constructor"

        'make sure no-one can create this class from outside
        Private Sub New()
        End Sub
#End Region

        Private Shared _Instance As StreamDTMin = Nothing

        Public Overloads Shared Function GetValidator() As StreamDTMin
            If _Instance Is Nothing Then
                _Instance = New StreamDTMin
            End If
            Return _Instance
        End Function

        Public Overloads Overrides Function ValidateError(ByRef Value As Object) As String
            Dim item As PinchStream = TryCast(Value, PinchStream)

            If item Is Nothing Then Return ""

            If Not Units.UnitUtil.IsValidNumber(item.DTMin) Then
                Return ResourcesUtil.GetString(STR_DT_MIN) & _
                    ResourcesUtil.GetString(STR_MUST_BE_VALID)
            End If


            Return ""
        End Function

        Public Overloads Overrides Function ValidateMessage(ByVal Value As Object) As String
            Return ""
        End Function

        Public Overloads Overrides Function ValidateWarning(ByVal Value As Object) As String
            Return ""
        End Function
    End Class

    ''' <summary>
    ''' Fails when a utility exchanger editor has no utility stream selected.
    ''' </summary>
    Public Class UtilityExchangerUtilityStreamRule
        Inherits WpfBinding.PropertyValidationRule

#Region "Strings ID"
        Private Const STR_MUST_SELECT_UTILITY = 14177
#End Region

#Region "Constructor"

        'make sure no-one can create this class from outside
        Private Sub New()
        End Sub
#End Region

        Private Shared _Instance As UtilityExchangerUtilityStreamRule = Nothing

        Public Overloads Shared Function GetValidator() As UtilityExchangerUtilityStreamRule
            If _Instance Is Nothing Then
                _Instance = New UtilityExchangerUtilityStreamRule
            End If
            Return _Instance
        End Function

        Public Overloads Overrides Function ValidateError(ByRef Value As Object) As String
            Dim item As UtilityExchangerEditorCalculator = TryCast(Value, UtilityExchangerEditorCalculator)

            If item Is Nothing Then Return ""

            If item.UtilityStream Is Nothing Then
                Return ResourcesUtil.GetString(STR_MUST_SELECT_UTILITY)
            End If

            Return ""
        End Function

        Public Overloads Overrides Function ValidateMessage(ByVal Value As Object) As String
            Return ""
        End Function

        Public Overloads Overrides Function ValidateWarning(ByVal Value As Object) As String
            Return ""
        End Function
    End Class

    ''' <summary>
    ''' The energy editor must have exactly one unknown flagged. For example, zero flags or two
    ''' flags both return the error.
    ''' </summary>
    Public Class EnergyUnknownsRule
        Inherits WpfBinding.PropertyValidationRule

#Region "Strings ID"
        Private Const STR_UNKNOWN As Integer = 13304
#End Region

#Region "Constructor"

        'make sure no-one can create this class from outside
        Private Sub New()
        End Sub
#End Region

        Private Shared _Instance As EnergyUnknownsRule = Nothing

        Public Overloads Shared Function GetValidator() As EnergyUnknownsRule
            If _Instance Is Nothing Then
                _Instance = New EnergyUnknownsRule
            End If
            Return _Instance
        End Function

        Public Overloads Overrides Function ValidateError(ByRef Value As Object) As String
            Dim item As EnergyEditorCalculator = TryCast(Value, EnergyEditorCalculator)

            If item Is Nothing Then Return ""

            If Not item.Unknowns.CountFlagsOn = 1 Then
                Return ResourcesUtil.GetString(STR_UNKNOWN)
            End If

            Return ""
        End Function


        Public Overloads Overrides Function ValidateMessage(ByVal Value As Object) As String
            Return ""
        End Function

        Public Overloads Overrides Function ValidateWarning(ByVal Value As Object) As String
            Return ""
        End Function
    End Class

    ''' <summary>
    ''' Same rule as EnergyUnknownsRule, but for the utility exchanger editor: exactly one unknown
    ''' must be flagged. It uses the same resource ID, so it shows the same text.
    ''' </summary>
    Public Class UtilityExchangerUnknownsRule
        Inherits WpfBinding.PropertyValidationRule

#Region "Strings ID"
        Private Const STR_CHECK_UNKNOWN As Integer = 13304
#End Region

#Region "Constructor"

        'make sure no-one can create this class from outside
        Private Sub New()
        End Sub
#End Region

        Private Shared _Instance As UtilityExchangerUnknownsRule = Nothing

        Public Overloads Shared Function GetValidator() As UtilityExchangerUnknownsRule
            If _Instance Is Nothing Then
                _Instance = New UtilityExchangerUnknownsRule
            End If
            Return _Instance
        End Function

        Public Overloads Overrides Function ValidateError(ByRef Value As Object) As String
            Dim item As UtilityExchangerEditorCalculator = TryCast(Value, UtilityExchangerEditorCalculator)

            If item Is Nothing Then Return ""

            If Not item.Unknowns.CountFlagsOn = 1 Then
                Return ResourcesUtil.GetString(STR_CHECK_UNKNOWN)
            End If

            Return ""
        End Function


        Public Overloads Overrides Function ValidateMessage(ByVal Value As Object) As String
            Return ""
        End Function

        Public Overloads Overrides Function ValidateWarning(ByVal Value As Object) As String
            Return ""
        End Function
    End Class

    ''' <summary>
    ''' A general exchanger editor needs exactly three unknowns flagged. For example, two or four
    ''' flags return the error.
    ''' </summary>
    Public Class ExchangerUnknownsRule
        Inherits WpfBinding.PropertyValidationRule

#Region "Strings ID"
        Private Const STR_CHECK_UNKNOWNS = 13303
#End Region

#Region "Constructor"

        'make sure no-one can create this class from outside
        Private Sub New()
        End Sub
#End Region

        Private Shared _Instance As ExchangerUnknownsRule = Nothing

        Public Overloads Shared Function GetValidator() As ExchangerUnknownsRule
            If _Instance Is Nothing Then
                _Instance = New ExchangerUnknownsRule
            End If
            Return _Instance
        End Function

        Public Overloads Overrides Function ValidateError(ByRef Value As Object) As String
            Dim item As ExchangerEditorCalculator = TryCast(Value, ExchangerEditorCalculator)

            If item Is Nothing Then Return ""

            If Not item.Unknowns.CountFlagsOn = 3 Then
                Return ResourcesUtil.GetString(STR_CHECK_UNKNOWNS)
            End If

            Return ""
        End Function

        Public Overloads Overrides Function ValidateMessage(ByVal Value As Object) As String
            Return ""
        End Function

        Public Overloads Overrides Function ValidateWarning(ByVal Value As Object) As String
            Return ""
        End Function
    End Class

    ''' <summary>
    ''' Checks a utility stream's cost index for numeric validity only.
    ''' </summary>
    Public Class CostIndexRule
        Inherits WpfBinding.PropertyValidationRule

#Region "Strings ID"
        Private Const STR_COST As Integer = 13076
        Private Const STR_MUST_BE_VALID As Integer = 14176
#End Region

#Region "Constructor"

        'make sure no-one can create this class from outside
        Private Sub New()
        End Sub
#End Region

        Private Shared _Instance As CostIndexRule = Nothing

        Public Overloads Shared Function GetValidator() As CostIndexRule
            If _Instance Is Nothing Then
                _Instance = New CostIndexRule
            End If
            Return _Instance
        End Function

        Public Overloads Overrides Function ValidateError(ByRef Value As Object) As String
            Dim item As UtilityStream = TryCast(Value, UtilityStream)

            If item Is Nothing Then Return ""

            ' The cost index is read in DollarPerBtu before testing. The unit affects only which
            ' numeric value is tested, and no range is applied.
            If Not IsValidNumber(item.CostIndex.Value(Units.EnergyCost.EnergyUnit.DollarPerBtu)) Then
                Return ResourcesUtil.GetString(STR_COST) & _
                    ResourcesUtil.GetString(STR_MUST_BE_VALID)
            End If

            Return ""
        End Function


        Public Overloads Overrides Function ValidateMessage(ByVal Value As Object) As String
            Return ""
        End Function

        Public Overloads Overrides Function ValidateWarning(ByVal Value As Object) As String
            Return ""
        End Function
    End Class

    ''' <summary>
    ''' Operating hours must be a valid number from 0 to MAX_HOURS inclusive.
    ''' </summary>
    Public Class OperatingHoursRule
        Inherits WpfBinding.PropertyValidationRule
        ''' <summary>
        ''' This is the upper bound used by the range check below. For example, 8784 passes and 8785
        ''' fails.
        ''' </summary>
        Private Const MAX_HOURS As Decimal = 8784

#Region "Strings ID"
        Private Const STR_OPERATING_HOURS As Integer = 1212
        ''' <summary>
        ''' This rule uses its own resource IDs for the validity suffix and the range text, which
        ''' differ from the IDs the other rules use for those parts.
        ''' </summary>
        Private Const STR_MUST_BE_VALID As Integer = 13270
        Private Const STR_MUST_BE_BETWEEN As Integer = 14172
#End Region

#Region "Constructor"
        'make sure no-one can create this class from outside
        Private Sub New()
        End Sub
#End Region

        Private Shared _Instance As OperatingHoursRule = Nothing

        Public Overloads Shared Function GetValidator() As OperatingHoursRule
            If _Instance Is Nothing Then
                _Instance = New OperatingHoursRule
            End If
            Return _Instance
        End Function

        Public Overloads Overrides Function ValidateError(ByRef Value As Object) As String
            Dim item As EconomicsTool = TryCast(Value, EconomicsTool)

            If item Is Nothing Then Return ""

            If Not IsValidNumber(item.OperatingHours) Then
                Return ResourcesUtil.GetString(STR_OPERATING_HOURS) & _
                    ResourcesUtil.GetString(STR_MUST_BE_VALID)
            End If

            ' A negative value also fails here. For example, -1 returns the range text without a
            ' property label.
            If item.OperatingHours < 0 Or item.OperatingHours > MAX_HOURS Then
                Return ResourcesUtil.GetString(STR_MUST_BE_BETWEEN)
            End If
            Return ""
        End Function


        Public Overloads Overrides Function ValidateMessage(ByVal Value As Object) As String
            Return ""
        End Function

        Public Overloads Overrides Function ValidateWarning(ByVal Value As Object) As String
            Return ""
        End Function

    End Class

    ''' <summary>
    ''' Checks the interest rate only when the annualization factor is calculated; otherwise any
    ''' rate passes.
    ''' </summary>
    Public Class InterestRateRule
        Inherits WpfBinding.PropertyValidationRule

#Region "Strings ID"
        Private Const STR_INTEREST_RATE As Integer = 13260
        Private Const STR_MUST_BE_VALID As Integer = 14176
        Private Const STR_MUST_BE_BETWEEN As Integer = 14171
#End Region

#Region "Constructor"

        'make sure no-one can create this class from outside
        Private Sub New()
        End Sub
#End Region

        Private Shared _Instance As InterestRateRule = Nothing

        Public Overloads Shared Function GetValidator() As InterestRateRule
            If _Instance Is Nothing Then
                _Instance = New InterestRateRule
            End If
            Return _Instance
        End Function

        Public Overloads Overrides Function ValidateError(ByRef Value As Object) As String
            Dim item As EconomicsTool = TryCast(Value, EconomicsTool)

            If item Is Nothing Then Return ""

            If item.IsAnnualizationFactorCalculated Then
                If Not IsValidNumber(item.RateOfInterest) Then
                    Return ResourcesUtil.GetString(STR_INTEREST_RATE) & _
                        ResourcesUtil.GetString(STR_MUST_BE_VALID)
                End If

                ' The rate is a percentage from 0 to 100 inclusive. For example, 0 and 100 pass,
                ' while 100.01 fails.
                If item.RateOfInterest < 0 OrElse item.RateOfInterest > 100 Then Return ResourcesUtil.GetString(STR_MUST_BE_BETWEEN)
            End If

            Return ""
        End Function


        Public Overloads Overrides Function ValidateMessage(ByVal Value As Object) As String
            Return ""
        End Function

        Public Overloads Overrides Function ValidateWarning(ByVal Value As Object) As String
            Return ""
        End Function

    End Class

    ''' <summary>
    ''' Checks plant life only when the annualization factor is calculated, and it must then lie
    ''' between 0 and 100 inclusive.
    ''' </summary>
    Public Class ProjectLifeRule
        Inherits WpfBinding.PropertyValidationRule

#Region "Strings ID"
        Private Const STR_PROJECT_LIFE As Integer = 13261
        Private Const STR_MUST_BE_VALID As Integer = 14176
        Private Const STR_MUST_BE_BETWEEN As Integer = 14170

#End Region

#Region "Constructor"

        'make sure no-one can create this class from outside
        Private Sub New()
        End Sub
#End Region

        Private Shared _Instance As ProjectLifeRule = Nothing

        Public Overloads Shared Function GetValidator() As ProjectLifeRule
            If _Instance Is Nothing Then
                _Instance = New ProjectLifeRule
            End If
            Return _Instance
        End Function

        Public Overloads Overrides Function ValidateError(ByRef Value As Object) As String
            Dim item As EconomicsTool = TryCast(Value, EconomicsTool)

            If item Is Nothing Then Return ""

            If item.IsAnnualizationFactorCalculated Then
                If Not IsValidNumber(item.PlantLife) Then
                    Return ResourcesUtil.GetString(STR_PROJECT_LIFE) & _
                        ResourcesUtil.GetString(STR_MUST_BE_VALID)
                End If

                ' For example, 25 passes and 101 returns the range text. A non-number is caught
                ' earlier with the labelled "must be valid" text.
                If item.PlantLife < 0 OrElse item.PlantLife > 100 Then Return ResourcesUtil.GetString(STR_MUST_BE_BETWEEN)
            End If

            Return ""
        End Function


        Public Overloads Overrides Function ValidateMessage(ByVal Value As Object) As String
            Return ""
        End Function

        Public Overloads Overrides Function ValidateWarning(ByVal Value As Object) As String
            Return ""
        End Function

    End Class

    ''' <summary>
    ''' Checks the network's GlobalDt only under GlobalContribution. This complements
    ''' StreamsValidationTool, which reads per-stream DTMin only under IndividualContribution.
    ''' </summary>
    Public Class NetworkGlobalDtRule
        Inherits WpfBinding.PropertyValidationRule

#Region "Strings ID"
        Private Const STR_GLOBAL_DT As Integer = 14046
        Private Const STR_MUST_BE_VALID As Integer = 14176
#End Region

#Region "Constructor"

        'make sure no-one can create this class from outside
        Private Sub New()
        End Sub
#End Region

        Private Shared _Instance As NetworkGlobalDtRule = Nothing

        Public Overloads Shared Function GetValidator() As NetworkGlobalDtRule
            If _Instance Is Nothing Then
                _Instance = New NetworkGlobalDtRule
            End If
            Return _Instance
        End Function

        Public Overloads Overrides Function ValidateError(ByRef Value As Object) As String
            Dim item As ANetwork = TryCast(Value, ANetwork)

            If item Is Nothing Then Return ""

            If item.DTMinType = DTMinType.GlobalContribution Then
                ' AreValidNumbers tests GlobalDt as a whole. Any other DTMinType skips this check
                ' entirely and the rule passes.
                If Not Units.UnitUtil.AreValidNumbers(item.GlobalDt) Then
                    Return ResourcesUtil.GetString(STR_GLOBAL_DT) & _
                        ResourcesUtil.GetString(STR_MUST_BE_VALID)
                End If
            End If

            Return ""
        End Function

        Public Overloads Overrides Function ValidateMessage(ByVal Value As Object) As String
            Return ""
        End Function

        Public Overloads Overrides Function ValidateWarning(ByVal Value As Object) As String
            Return ""
        End Function
    End Class
End Namespace
