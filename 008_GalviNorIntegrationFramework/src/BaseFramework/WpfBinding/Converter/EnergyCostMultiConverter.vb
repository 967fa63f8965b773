' Formats an EnergyCost as text for a multi-binding and parses edited text back. Convert reads the
' bound values in any order, keeps the cost in _DefaultMeasure and the unit in _Unit, and prints
' the value in that unit with an optional prefix, symbol and parentheses. ConvertBack relies on
' that stored state and leaves the sources unchanged until both values exist. In a XAML designer,
' Convert returns placeholder text shaped by the same settings.
#Region " Imports "
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Markup
Imports GalviNor.Util
Imports GalviNor.Units

#End Region

Namespace BaseFramework.WpfBinding.Converter

    Public Class EnergyCostMultiConverter
        Inherits AbstractMeasureConverter
        Implements IMultiValueConverter

#Region " Fields "

        ''' <summary>
        ''' Last measure seen by Convert or set through DefaultMeasure; ConvertBack updates it and
        ''' returns it through Clone.
        ''' </summary>
        Protected _DefaultMeasure As EnergyCost
        ''' <summary>
        ''' Once set, it is kept across calls, so later unit symbol strings no longer change the
        ''' displayed unit.
        ''' </summary>
        Protected _Unit As EnergyCost.EnergyUnit
        Protected _DisplayParenthesis As Boolean = False
        Protected _UseDefaultUnit As Boolean = True

#End Region

#Region " Properties "

        Public Property DefaultMeasure As EnergyCost
            Get
                Return _DefaultMeasure
            End Get
            Set(value As EnergyCost)
                ' Assigning Nothing leaves the stored measure as it was; any other value is stored
                ' through Clone.
                If value IsNot Nothing Then
                    _DefaultMeasure = value.Clone
                End If
            End Set
        End Property

        Public Property DisplayParenthesis As Boolean
            Get
                Return _DisplayParenthesis
            End Get
            Set(value As Boolean)
                _DisplayParenthesis = value
            End Set
        End Property

        Public Property Prefix As String = ""

        Public Property Unit As EnergyCost.EnergyUnit
            Get
                Return _Unit
            End Get
            Set(value As EnergyCost.EnergyUnit)
                _Unit = value
            End Set
        End Property

        Public Property UseDefaultUnit As Boolean
            Get
                Return _UseDefaultUnit
            End Get
            Set(value As Boolean)
                _UseDefaultUnit = value
            End Set
        End Property

#End Region

#Region " Methods "

        Public Overridable Function Convert(ByVal values() As Object,
                                            ByVal targetType As Type,
                                            ByVal parameter As Object,
                                            ByVal culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

            Dim objEnergyCost As EnergyCost = Nothing
            Dim strMeasureAsString As String = ""

            ' When no cost is among the bound values, the last stored measure is shown again.
            If _DefaultMeasure IsNot Nothing Then objEnergyCost = _DefaultMeasure.Clone 'Make defensive copy
            Dim strCurrentUnitName As String = ""

            If IsInDesignerMode Then

                ' Example: DecimalPrecision 2, DisplayUnitSymbol True, Prefix "~" and
                ' DisplayParenthesis True give "(~00.00$/X²)". A precision of 0 or less leaves
                ' just the two zeros, and 4 or more stops at four decimals.
                strMeasureAsString = "00"

                If DecimalPrecision > 0 Then
                    Select Case DecimalPrecision
                        Case 1
                            strMeasureAsString += ".0"
                        Case 2
                            strMeasureAsString += ".00"
                        Case 3
                            strMeasureAsString += ".000"
                        Case Is >= 4
                            strMeasureAsString += ".0000"
                    End Select
                End If

                If DisplayUnitSymbol Then
                    strMeasureAsString += "$/X²"
                End If

                strMeasureAsString = Prefix & strMeasureAsString

                If DisplayParenthesis Then strMeasureAsString = "(" & strMeasureAsString & ")"

                Return strMeasureAsString
            End If

            If Not values Is Nothing Then
                If values.Count > 0 Then
                    ' An unset first binding drops the stored measure, so the result is empty text
                    ' instead of the previous cost, unless another bound value is a cost.
                    If DependencyProperty.UnsetValue.Equals(values(0)) Then
                        objEnergyCost = Nothing
                    End If
                End If
            End If

            For Each objItem As Object In values

                ' Select Case True takes the first type that matches; later items overwrite
                ' earlier ones of the same kind.
                Select Case True
                    Case TypeOf objItem Is EnergyCost
                        objEnergyCost = CType(objItem, EnergyCost)
                        _DefaultMeasure = objEnergyCost.Clone
                        ' When the second bound value is unset, the unit is taken from the cost's
                        ' own unit symbol.
                        If values.Count > 1 AndAlso DependencyProperty.UnsetValue.Equals(values(1)) Then
                            _Unit = EnergyCost.SymbolToUnit(objEnergyCost.CurrentUnitSymbol)
                        End If
                    Case TypeOf objItem Is String
                        strCurrentUnitName = objItem
                    Case TypeOf objItem Is EnergyCost.EnergyUnit
                        _Unit = objItem
                End Select

            Next

            If objEnergyCost Is Nothing Then
                Return strMeasureAsString

            End If

            _DefaultMeasure = objEnergyCost.Clone

            ' With UseDefaultUnit True (the default), a unit symbol string must be among the
            ' values or the result is empty text; with it False, the cost's own unit is used.
            If _Unit Is Nothing Then
                If _UseDefaultUnit Then
                    If IsNullOrEmptyString(strCurrentUnitName) Then Return strMeasureAsString
                    _Unit = EnergyCost.SymbolToUnit(strCurrentUnitName) ' there is not triple converter
                Else
                    _Unit = EnergyCost.SymbolToUnit(_DefaultMeasure.CurrentUnitSymbol)
                End If
            End If

            Dim strSymbol As String = ""
            If mboolDisplayUnitSymbol Then strSymbol = String.Concat(" ", _Unit.Symbol)

            If IsNullOrEmptyString(mstrStringFormat) Then
                ' The number of decimals is the precision plus the unit's bonus: with
                ' DecimalPrecision 1 and a bonus of 2, 12.5 becomes "12.500", grouped and
                ' punctuated by the current culture.
                strMeasureAsString = FormatNumber(objEnergyCost.Value(_Unit), mintDecimalPrecision + _Unit.DecimalPrecisionBonus)
            Else
                If IsValidNumber(objEnergyCost.Value(_Unit)) Then
                    strMeasureAsString = objEnergyCost.Value(_Unit).ToString(mstrStringFormat)
                Else
                    ' A value that IsValidNumber rejects is shown as Decimal.MaxValue, formatted
                    ' with FormatNumber's default digits.
                    strMeasureAsString = FormatNumber(Decimal.MaxValue)
                End If
            End If

            ' Example: Prefix "~", number "12.500" and parentheses give "(~12.500)", with the
            ' symbol, when shown, after a space and inside the closing parenthesis.
            strMeasureAsString = Prefix & strMeasureAsString & strSymbol
            If _DisplayParenthesis Then strMeasureAsString = "(" & strMeasureAsString & ")"

            Return strMeasureAsString

        End Function

        Public Overridable Function ConvertBack(ByVal value As Object,
                                                ByVal targetTypes() As Type,
                                                ByVal parameter As Object,
                                                ByVal culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack

            ' Two slots, for the cost binding and the unit binding in that order; DoNothing leaves
            ' each source unchanged.
            Dim objValues(1) As Object
            objValues(0) = Binding.DoNothing
            objValues(1) = Binding.DoNothing

            If Not TypeOf value Is String Then
                Return objValues
            End If

            If _DefaultMeasure Is Nothing OrElse _Unit Is Nothing Then
                Return objValues
            End If

            Dim strValue As String
            If TypeOf value Is String Then
                strValue = CType(value, String)
            Else
                strValue = CType(value, String)
            End If

            Dim decValue As Decimal
            ' Parsing uses the current culture, and text that does not parse becomes
            ' Decimal.MaxValue instead of leaving the sources untouched.
            If Not Decimal.TryParse(strValue, decValue) Then decValue = Decimal.MaxValue

            _DefaultMeasure.UpdateProperties(decValue, _Unit) ' update default measure so it will be equal to the new value and unit
            objValues = New Object() {_DefaultMeasure.Clone, _Unit}

            Return objValues

        End Function

        ''' <summary>
        ''' The stored measure is disposed only when disposing is True, but both fields are cleared
        ''' in either case before the base drops its delegate.
        ''' </summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                If _DefaultMeasure IsNot Nothing Then _DefaultMeasure.Dispose()
            End If
            _DefaultMeasure = Nothing
            _Unit = Nothing
            MyBase.Dispose(disposing)
        End Sub

#End Region

    End Class

End Namespace
