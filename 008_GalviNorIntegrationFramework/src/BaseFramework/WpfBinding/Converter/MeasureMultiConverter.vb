' Formats a measure as text with an optional prefix, unit symbol and parentheses, and parses such
' text back. Multi-binding values are matched by type: an AMeasure is the value, a String supplies
' a unit symbol and an AUnit fixes the display unit. Convert remembers the measure in
' _DefaultMeasure and the unit in _Unit, and ConvertBack depends on both, so it does nothing until
' Convert has filled them. In the designer, a placeholder such as "00.00" plus a symbol is
' returned instead.
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Units
Imports GalviNor.Util

Namespace BaseFramework.WpfBinding.Converter
Public Class MeasureMultiConverter
    Inherits AbstractMeasureConverter
    Implements IMultiValueConverter
#Region " Attributes "

    ''' <summary>
    ''' Holds the last measure seen by Convert. ConvertBack reuses it, and Dispose disposes it.
    ''' </summary>
    Protected _DefaultMeasure As AMeasure 'to be clone
    Protected _Unit As AUnit
    ''' <summary>
    ''' True when Convert chose _Unit itself rather than receiving it through Unit or a bound AUnit.
    ''' A chosen unit is worked out again on every Convert call.
    ''' </summary>
    Private _UnitIsDerived As Boolean = False
    Protected _DisplayParenthesis As Boolean = False
    ''' <summary>
    ''' When True, the unit follows the measure's current unit symbol. When False, a bound String
    ''' symbol is required.
    ''' </summary>
    Protected _UseDefaultUnit As Boolean = True
#End Region

#Region " Properties "
    ''' <summary>
    ''' To show the value to convert
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DefaultMeasure() As AMeasure
        Get
            Return _DefaultMeasure
        End Get
        Set(ByVal value As AMeasure)
            ' Assigning Nothing is ignored, so the previous measure stays in place.
            If value Is Nothing Then Exit Property
            _DefaultMeasure = value.Clone()
        End Set
    End Property

    ''' <summary>
    ''' Displays ( and ) around the unit symbol
    ''' </summary>        ''' 
    Public Property DisplayParenthesis() As Boolean
        Get
            Return _DisplayParenthesis
        End Get
        Set(ByVal value As Boolean)
            _DisplayParenthesis = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a text to appear before the unit and amount.
    ''' Can be used to say <PREFIX> <AMOUNT> <UNIT>.
    ''' </summary>        ''' 
    Public Property Prefix() As String = ""


    Public Property Unit() As AUnit
        Get
            Return _Unit
        End Get
        Set(ByVal value As AUnit)
            _Unit = value
            ' An explicitly set unit is never replaced by the derivation in Convert.
            _UnitIsDerived = False
        End Set
    End Property

    Public Property UseDefaultUnit() As Boolean
        Get
            Return _UseDefaultUnit
        End Get
        Set(ByVal value As Boolean)
            _UseDefaultUnit = value
        End Set
    End Property
#End Region

#Region " Methods "

    Public Overridable Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
        ' Designer preview: no real measure is read.
        If IsInDesignerMode() Then
            Dim strFormat As String = ""
            Dim strDefaultUnitSymbol As String = "°X"
            If (UseDefaultUnit = True And _DefaultMeasure IsNot Nothing) Then
                strDefaultUnitSymbol = _DefaultMeasure.CurrentUnitSymbol
            End If

            ' For example, precision 2 with the symbol shown gives "00.00" followed by the symbol.
            ' Precision 0 adds no fraction, and 4 or more is capped at four zeros.
            Select Case (DecimalPrecision())
                Case 1
                    strFormat = ".0"
                Case 2
                    strFormat = ".00"
                Case 3
                    strFormat = ".000"
                Case Is >= 4
                    strFormat = ".0000"
            End Select
            If (DisplayUnitSymbol()) Then
                strFormat &= strDefaultUnitSymbol
            End If
            If (DisplayParenthesis) Then
                ' The parentheses enclose the prefix as well, just as in the runtime output.
                Return "(" & Prefix & "00" & strFormat & ")"
            End If
            Return Prefix & "00" & strFormat
        End If
        Dim measurableObjectFrom As AMeasure = Nothing
        Dim strValue As String = ""
        ' Starting from the remembered measure means a call without any AMeasure still shows the
        ' last value.
        If (_DefaultMeasure IsNot Nothing) Then measurableObjectFrom = _DefaultMeasure.Clone()

        Dim strUnitFromSymbol As String = ""
        If (values IsNot Nothing AndAlso values.Count > 0 AndAlso values(0) IsNot Nothing) Then
            ' An unresolved first binding drops the remembered measure. Unless an AMeasure appears
            ' later in the values, the result is empty.
            If values(0).Equals(DependencyProperty.UnsetValue) Then measurableObjectFrom = Nothing
        End If

        ' Order matters: a later value of the same type overrides an earlier one.
        For Each obj As Object In values
            If TypeOf (obj) Is AMeasure Then
                measurableObjectFrom = obj
                _DefaultMeasure = measurableObjectFrom.Clone()
                If (values.Count > 1 AndAlso values(1) IsNot Nothing) Then
                    ' When the second binding is unresolved, the measure's own current symbol
                    ' becomes the fallback symbol.
                    If values(1).Equals(DependencyProperty.UnsetValue) Then strUnitFromSymbol = measurableObjectFrom.CurrentUnitSymbol
                End If
            ElseIf TypeOf (obj) Is String Then
                ' A String placed after the measure replaces that fallback symbol.
                strUnitFromSymbol = obj
            ElseIf TypeOf (obj) Is AUnit Then
                _Unit = obj
                _UnitIsDerived = False
            End If

        Next
        If (measurableObjectFrom Is Nothing) Then Return strValue
        ' The measure is stored so that ConvertBack can later update it with parsed text.
        _DefaultMeasure = measurableObjectFrom.Clone()

        ' With no supplied unit, UseDefaultUnit takes the measure's current unit on each call. Otherwise
        ' a String symbol is required, and without one the text is empty.
        If (_Unit Is Nothing OrElse _UnitIsDerived) Then
            ' The flag is set before either branch, so the unit stays derived until Unit or a
            ' bound AUnit replaces it.
            _UnitIsDerived = True
            If _UseDefaultUnit = True Then
                _Unit = UnitUtil.SymbolToUnit(_DefaultMeasure.CurrentUnitSymbol, _DefaultMeasure.GetBaseUnit())
            Else
                ' With no symbol to go on, the text is empty and _Unit keeps its previous value.
                If IsNullOrEmptyString(strUnitFromSymbol) = True Then Return strValue 'Return Empty String
                _Unit = UnitUtil.SymbolToUnit(strUnitFromSymbol, measurableObjectFrom.GetBaseUnit())
                If (measurableObjectFrom Is Nothing) Then Return strValue
            End If

        End If

        Dim strUnit As String = ""
        ' The symbol is separated from the number by one space.
        If (mboolDisplayUnitSymbol) Then strUnit = " " & _Unit.Symbol

        If IsNullOrEmptyString(mstrStringFormat) Then
            ' The unit's bonus adds decimals; for example, precision 2 with a bonus of 1 gives
            ' three decimals.
            strValue = FormatNumber(measurableObjectFrom.Value(_Unit), mintDecimalPrecision + _Unit.DecimalPrecisionBonus)
        Else
            ' A custom format is applied only to a valid number. Otherwise the Decimal.MaxValue
            ' text at one decimal is shown.
            If IsValidNumber(measurableObjectFrom.Value(_Unit)) Then
                strValue = measurableObjectFrom.Value(_Unit).ToString(mstrStringFormat)
            Else
                strValue = FormatNumber(Decimal.MaxValue, 1)
            End If
        End If
        ' For example, Prefix "Max " and the number "12.5" give "Max 12.5", followed by a space
        ' and the symbol when it is shown.
        strValue = Prefix() & strValue & strUnit

        ' The parentheses wrap the whole text, which is what ConvertBack strips off first.
        If (_DisplayParenthesis) Then strValue = "(" & strValue & ")"
        Return strValue
    End Function

    Public Overridable Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        ' The two entries match the measure and unit bindings. DoNothing leaves both sources
        ' untouched.
        Dim values() As Object = {Binding.DoNothing, Binding.DoNothing}
        If TypeOf (value) IsNot String Then Return values
        ' Convert must have set both fields before any text can be parsed back.
        If _DefaultMeasure Is Nothing OrElse _Unit Is Nothing Then Return values
        Dim strValue As String
        If TypeOf (value) Is String Then
            strValue = value
        Else
            strValue = CStr(value)
        End If
        strValue = strValue.Trim()
        ' The decoration is removed in reverse order: parentheses, then prefix, then unit symbol.
        ' For example, "(Max 12.5 u)" with prefix "Max " and symbol "u" leaves "12.5".
        If _DisplayParenthesis Then strValue = strValue.TrimStart("("c).TrimEnd(")"c).Trim()
        If Not String.IsNullOrEmpty(Prefix) AndAlso strValue.StartsWith(Prefix) Then strValue = strValue.Substring(Prefix.Length).Trim()
        If Not String.IsNullOrEmpty(_Unit.Symbol) AndAlso strValue.EndsWith(_Unit.Symbol) Then strValue = strValue.Substring(0, strValue.Length - _Unit.Symbol.Length).Trim()
        Dim dblValue As Decimal
        ' Unparsable text becomes Decimal.MaxValue, and that value is written into the measure.
        If Decimal.TryParse(strValue, dblValue) = False Then dblValue = Decimal.MaxValue
        ' The stored measure is updated in place. Its clone and the unit are then returned to the
        ' two sources.
        _DefaultMeasure.UpdateProperties(dblValue, _Unit)

        values = {_DefaultMeasure.Clone(), _Unit}
        Return values
    End Function

    ''' <summary>
    ''' The measure is disposed only on the disposing path. Both fields are cleared either way
    ''' before the base class runs its own cleanup.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
