Imports GalviNor.CustomControls
Imports GalviNor.Units
Imports GalviNor.Util

Namespace BaseFramework
''' <summary>
''' Each of the three overloads fills a different combo type (UnitCombobox, WPF ComboBox, Windows
''' Forms ComboBox) with the same steps.
''' </summary>
Public Module UnitsHelper


    ' The Windows Forms overload stands first: a caller in another assembly finds it before the WPF ones,
    ' so it runs where WPF is absent.
    ''' <summary>
    ''' Feed a combo box with the unit given
    ''' </summary>
    ''' <param name="Index">if the combo contain multi unit grouping</param>
    Public Sub FeedUnitsToComboBox(ByVal Combo As System.Windows.Forms.ComboBox, ByVal Unit As AUnit, Optional ByVal Index As Integer = 0, Optional ByVal DefaultUnit As AUnit = Nothing)

        Combo.Items.Clear()
        Dim ListOfUnit As List(Of AUnit) = Unit.Grouping(index)

        For Each objUnit In ListOfUnit
            Combo.Items.Add(objUnit)
        Next

        If DefaultUnit Is Nothing Then
            Combo.SelectedItem = ListOfUnit(0)
        Else
            If ListOfUnit.Contains(DefaultUnit) Then
                Combo.SelectedItem = DefaultUnit
            End If
        End If

        ' Runs after the items are added, so the width it computes takes them into account.
        AdjustDropDownWidth(Combo)
    End Sub

    ''' <summary>
    ''' Feed a combo box with the unit given
    ''' </summary>
    ''' <param name="Index">if the combo contain multi unit grouping</param>
    Public Sub FeedUnitsToComboBox(ByVal Combo As UnitCombobox, ByVal Unit As AUnit, ByVal Index As Integer, Optional ByVal DefaultUnit As AUnit = Nothing)

        Combo.Items.Clear()
        ' Index selects one group from Unit.Grouping. The group must not be empty when DefaultUnit
        ' is Nothing, because ListOfUnit(0) is read below.
        Dim ListOfUnit As List(Of AUnit) = Unit.Grouping(index)

        For Each objUnit In ListOfUnit
            Combo.Items.Add(objUnit)
        Next
        If DefaultUnit Is Nothing Then
            Combo.SelectedItem = ListOfUnit(0)
        Else
            ' List.Contains decides through AUnit's Equals. A default unit outside the group
            ' leaves the selection unset by this method.
            If ListOfUnit.Contains(DefaultUnit) Then
                combo.SelectedItem = DefaultUnit
            End If
        End If
    End Sub


    ''' <summary>
    ''' Feed a combo box with the unit given
    ''' </summary>
    ''' <param name="Index">if the combo contain multi unit grouping</param>
    Public Sub FeedUnitsToComboBox(ByVal Combo As System.Windows.Controls.ComboBox, ByVal Unit As AUnit, ByVal Index As Integer, Optional ByVal DefaultUnit As AUnit = Nothing)

        Combo.Items.Clear()
        Dim ListOfUnit As List(Of AUnit) = Unit.Grouping(index)

        For Each objUnit In ListOfUnit
            Combo.Items.Add(objUnit)
        Next
        If DefaultUnit Is Nothing Then
            Combo.SelectedItem = ListOfUnit(0)
        Else
            If ListOfUnit.Contains(DefaultUnit) Then
                Combo.SelectedItem = DefaultUnit
            End If
        End If
    End Sub



End Module
End Namespace
