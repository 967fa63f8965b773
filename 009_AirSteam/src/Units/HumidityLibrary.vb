Imports System.ComponentModel
Imports System.Windows.Forms
Imports GalviNor.Units
Imports AirSteam.Units.Setting

Namespace Units


    Public Partial Module HumidityLibrary

        Public Sub FeedHumidityToCombobox(ByVal Combo As System.Windows.Forms.ComboBox, ByVal DefaultUnit As Humidity.Unit)
            ' A Nothing combo or unit returns with the combo untouched.
            If (Combo Is Nothing) Or (DefaultUnit Is Nothing) Then Exit Sub

            ' Lists the absolute grouping (2) or the relative grouping (1), and passes DefaultUnit
            ' on to the grouping overload.
            If DefaultUnit.IsAbsoluteHumidity Then
                FeedHumidityToCombobox(Combo, 2, DefaultUnit)
            Else
                FeedHumidityToCombobox(Combo, 1, DefaultUnit)
            End If
        End Sub

        ''' <summary>
        ''' Fill the combo with the units of one grouping (0 all, 1 relative, 2 absolute) and select DefaultUnit
        ''' </summary>
        Public Sub FeedHumidityToCombobox(ByVal Combo As System.Windows.Forms.ComboBox, ByVal Grouping As Integer, ByVal DefaultUnit As Humidity.Unit)
            If Combo Is Nothing Then Exit Sub

            Combo.Items.Clear()
            Dim ListOfUnit As New List(Of AUnit)(Humidity.Unit.BaseUnit.Grouping(Grouping))
            For Each objUnit As AUnit In ListOfUnit
                Combo.Items.Add(objUnit)
            Next

            If DefaultUnit IsNot Nothing AndAlso ListOfUnit.Contains(DefaultUnit) Then
                Combo.SelectedItem = DefaultUnit
            ElseIf ListOfUnit.Count > 0 Then
                Combo.SelectedItem = ListOfUnit(0)
            End If

            AdjustDropDownWidth(Combo)
        End Sub

        <Obsolete()>
        Public Sub FeedIsAbsoluteHumidityCombobox(ByVal Combo As System.Windows.Forms.ComboBox, Optional ByVal DefaultValue As Humidity.Unit = Nothing)
            ' Fill the combo with the absolute/relative choices

            ' Check if HumidityUnit = Nothing (so give the base unit)
            If DefaultValue Is Nothing Then DefaultValue = Humidity.Unit.BaseUnit

            'Add Combobox list item and set the default unit for HumidityUnit

            Combo.Items.Clear()
            Combo.Items.Add(Humidity.Unit.IsAbsoluteHumidityToString(True, True))
            Combo.Items.Add(Humidity.Unit.IsAbsoluteHumidityToString(False, True))

            ' The selection works because the item is the same long text added above. A Nothing
            ' DefaultValue selects "Absolute humidity", since BaseUnit is absolute.
            Combo.SelectedItem = Humidity.Unit.IsAbsoluteHumidityToString(DefaultValue.IsAbsoluteHumidity, True)
        End Sub

        ''' <summary>
        ''' An empty list counts as valid. Any Nothing element or marker value makes the whole set
        ''' invalid.
        ''' </summary>
        Public Function AreValidHumidity(ByVal ParamArray Values() As Humidity) As Boolean
            For Each oHumidity As Humidity In Values
                If Not IsValidHumidity(oHumidity) Then Return False
            Next
            Return True
        End Function

        ''' <summary>
        ''' Check if the actual Humidity is valid
        ''' </summary>
        ''' <param name="Value">Humidity to check</param>
        ''' <returns>
        '''If the object Hummidity is not nothing, if the value of Humidity is not Decimal.MaxValue Or Decimal.MinValue 
        ''' and if the actual temperature is valid
        ''' </returns>
        ''' <remarks></remarks>
        Public Function IsValidHumidity(ByVal Value As Humidity) As Boolean
            ' Return false when 'Nothing' or 'Value' is 'NanNeg' or 'NanPos' 
            ' else return whether 'Temperature' is valid number
            If Value Is Nothing Then Return False

            ' Value reads in the current unit, and the getter returns the markers unchanged, so
            ' they are caught here.
            If Value.Value = Decimal.MaxValue Then Return False
            If Value.Value = Decimal.MinValue Then Return False
            Return UnitUtil.IsValidNumber(Value.Temperature)
        End Function

        ''' <summary>
        ''' Return a string formated Value of Hmidity Object
        ''' </summary>
        ''' <param name="Value">Object to format</param>
        ''' <param name="Precision">Number of Value after the comma</param>
        ''' <returns>a string formated Value of Hmidity Object</returns>
        ''' <remarks>If Humidity is NaN then '---' will return, if NanNeg then '0'.
        '''The Formated Value is add with the actual CurrentUnitDecimalPrecisionBonus </remarks>
        Public Function FormatHumidity(ByVal Value As Humidity, Optional Precision As Integer = 1) As String
            If Value Is Nothing Then Return "---"

            Dim Format As String
            ' Precision plus the unit bonus, so Precision 1 in g/kg dry gives "N3". The "N" format
            ' uses the current culture's group and decimal separators.
            Format = "N" & (Precision + Value.CurrentUnitDecimalPrecisionBonus)

            ' The MaxValue marker shows "---" and MinValue shows "0".
            If Value.Value = Decimal.MaxValue Then Return "---"

            If Value.Value = Decimal.MinValue Then Return "0"
            Return Value.Value.ToString(Format)
        End Function

        Private Sub AdjustDropDownWidth(ByRef Combobox As ComboBox)
            If Combobox Is Nothing Then Exit Sub
            Combobox.Invalidate(True)
            ' Width is 5.6 pixels per counted character. An 18-character longest item counts 17
            ' and gives 95 pixels, never less than the combo width.
            Dim longest As Integer = 0
            For Each o As Object In Combobox.Items
                ' Counts length minus one, so single-character items count as 0. A list of only
                ' such items leaves the width alone.
                If o.ToString.Length - 1 > longest Then longest = o.ToString.Length - 1
            Next
            'If there's no longest element, then don't do anything
            If longest = 0 Then Exit Sub
            'using MapDialogUnits and assuming the average character is half as tall as it is wide we get the following:
            Combobox.DropDownWidth = CInt(longest * 5.6D) '11.2 / 2
            'set drop down width to combo width in case our longest element is shorter than combo width
            If Combobox.DropDownWidth < Combobox.Width Then Combobox.DropDownWidth = Combobox.Width
        End Sub

    End Module

End Namespace
