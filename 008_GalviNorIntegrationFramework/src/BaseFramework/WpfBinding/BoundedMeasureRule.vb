Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Units.UnitUtil

Namespace BaseFramework.WpfBinding

    ''' <summary>
    ''' Make sure that a measure is between a defined range. Otherside proper Error Message 
    ''' is shown. Invalid error message can be shown if it is not a number
    ''' </summary>
    ''' <remarks></remarks>
    Public Class BoundedMeasureRule

        ''' <summary>
        ''' Despite the prefix, both bounds are measures, not decimals. They are inclusive: a value
        ''' equal to Min or Max passes.
        ''' </summary>
        Private mdecMin As Units.AMeasure

        Private mdecMax As Units.AMeasure

        Private mstrInvalidErrorMessage As String

        Private mstrOutOfRangeErrorMessage As String

        ''' <summary>
        '''  Minimum value for this measure
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Min As Units.AMeasure
            Get
                Return mdecMin
            End Get
            Set(ByVal value As Units.AMeasure)
                mdecMin = value
            End Set
        End Property

        ''' <summary>
        ''' Maximum value for this measure
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Max As Units.AMeasure
            Get
                Return mdecMax
            End Get
            Set(ByVal value As Units.AMeasure)
                mdecMax = value
            End Set
        End Property

        ''' <summary>
        ''' Error message shown if it is not a number
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property InvalidErrorMessage As String
            Get
                Return mstrInvalidErrorMessage
            End Get
            Set(ByVal value As String)
                mstrInvalidErrorMessage = value
            End Set
        End Property

        ''' <summary>
        ''' Error message shown if the measure is out of range
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property OutOfRangeErrorMessage As String
            Get
                Return mstrOutOfRangeErrorMessage
            End Get
            Set(ByVal value As String)
                mstrOutOfRangeErrorMessage = value
            End Set
        End Property

        ''' <summary>
        ''' Message shown if the measure is not in between the range (min, max)
        ''' </summary>
        ''' <param name="Min"></param>
        ''' <param name="Max"></param>
        ''' <param name="InvalidErrorMessage">Error Message preced by the Operation</param>
        ''' <param name="OutOfRangeErrorMessage">Error Message preced by the Operation</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Min As Units.AMeasure, ByVal Max As Units.AMeasure, ByVal InvalidErrorMessage As String, ByVal OutOfRangeErrorMessage As String)

            ' The messages are stored as given. The out-of-range message becomes the start of the
            ' built text in Validate.
            Me.mdecMin = Min

            Me.mdecMax = Max

            Me.mstrInvalidErrorMessage = InvalidErrorMessage
            Me.mstrOutOfRangeErrorMessage = OutOfRangeErrorMessage

        End Sub

        ''' <summary>
        ''' Make sure that a measure is between a defined range. Otherside proper Error Message is shown. Invalid error message can be shown if it is not a number
        ''' </summary>
        ''' <param name="Min"></param>
        ''' <param name="Max"></param>
        ''' <param name="InvalidErrorMessage">Error Message preced by the Operation</param>
        ''' <param name="OutOfRangeErrorMessage">Error Message preced by the Operation</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetValidator(ByVal Min As Units.AMeasure, ByVal Max As Units.AMeasure, ByVal InvalidErrorMessage As String, ByVal OutOfRangeErrorMessage As String) As BoundedMeasureRule
            ' Shared factory that gives the same result as the constructor, for use where a method
            ' call is handier than New.
            Return New BoundedMeasureRule(Min, Max, InvalidErrorMessage, OutOfRangeErrorMessage)
        End Function

        ''' <summary>
        ''' Validate that the value is a number and that it is between min and max
        ''' </summary>
        ''' <param name="Value"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Validate(ByVal Value As Units.AMeasure) As String

            ' Number validity is checked before the range, so the comparisons never run on values
            ' that fail AreValidNumbers.
            If Not AreValidNumbers(Value, mdecMin, mdecMax) Then

                Return mstrInvalidErrorMessage

            ElseIf Value < mdecMin OrElse Value > mdecMax Then

                ' The bounds are shown in the unit the value currently uses, so the message
                ' matches what the user sees.
                Dim objUnit As Units.AUnit = SymbolToUnit(Value.CurrentUnitSymbol, Value.GetBaseUnit)

                ' Bounds use 0 decimals, so a Max of 99.6 reads as 100. Only ")." is appended, so
                ' any opening bracket must come from OutOfRangeErrorMessage.
                Return mstrOutOfRangeErrorMessage & _
                          FormatNumber(mdecMin.Value(objUnit), 0, Nothing) & _
                              GetString( _
                               994, LanguageSelection.Current) & _
                          FormatNumber(mdecMax.Value(objUnit), 0, Nothing) & _
                          objUnit.Symbol & _
                        ")."

            Else

                ' Nothing means the value passed both checks.
                Return Nothing

            End If

        End Function

    End Class


End Namespace
