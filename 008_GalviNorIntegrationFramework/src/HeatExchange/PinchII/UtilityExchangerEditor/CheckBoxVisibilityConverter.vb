Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.UtilityExchangerEditorUnknowns

Namespace HeatExchange.PinchII.UtilityExchangerEditor

    ''' <summary>
    ''' The utility exchanger editor has a context-dependent visibility for its checkboxes.
    ''' If the utility exchanger is extracting heat from the process (in other words, a heater),
    ''' the heater can only have a temperature as a parameter AND the state of the heater can be of its outlet temperature.
    ''' When the utility exchanger is adding heat to the process stream (in other words, a cooler), there are three
    ''' parameters (degree of superheat, duty and inlet temperature) and the state can have both the outlet temperature
    ''' or the duty. These rules apply in most cases. However, when the cold utility exchanger comes after a split in the process
    ''' stream upstream, the duty parameter shall be fixed. Indeed, the cold utility editor relies on the inlet conditions
    ''' of the process stream and adds heat to reach to extract heat. The outlet temperature of the splitting stream section
    ''' therefore becomes the inlet temperature of the cold utility exchanger. Since the outlet temperature is fixed, the duty
    ''' can not be freely chosen for the cold utility flag.
    ''' </summary>
    <Xml.Serialization.XmlTypeAttribute(TypeName:="CheckBoxVisibilityConverterUtilityEditor")>
    Public Class CheckBoxVisibilityConverter
        Implements IMultiValueConverter

        ''' <summary>
        ''' Set once per checkbox. It chooses which unknown flag this box stands for.
        ''' </summary>
        Public Property CurrentProperty As UnknownFlags

        Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            ' Binding order is fixed: index 1 holds the unknowns, 2 edit mode, 3 the ignore flag,
            ' 4 whether duty is editable, 5 the calculator, 6 the hot stream and 7 the enclosing
            ' unit. Bindings from index 3 on may be left out and then count as False or Nothing.
            If values.Count < 3 Then Return Visibility.Hidden
            Dim isOnEditMode As Boolean = New Boolean
            Dim properties As UtilityExchangerEditorUnknowns = Nothing
            Dim ignoreDisplayInEditModeFlag As Boolean = False
            Dim canEditDuty As Boolean = False
            Dim calculator As Model.UnitUnknownCalculator = Nothing
            Dim hotStream As Model.Stream = Nothing
            Dim enclosingUnit As Model.IUnit = Nothing
            If values Is Nothing Then Return Visibility.Hidden
            properties = TryCast(values(1), UtilityExchangerEditorUnknowns)
            If TypeOf values(2) Is Boolean Then
                isOnEditMode = CBool(values(2))
            End If
            If values.Count >= 4 AndAlso TypeOf values(3) Is Boolean Then
                ignoreDisplayInEditModeFlag = CBool(values(3))
            End If
            If values.Count >= 5 AndAlso TypeOf values(4) Is Boolean Then
                canEditDuty = CBool(values(4))
            End If
            If values.Count >= 6 Then
                calculator = TryCast(values(5), Model.UnitUnknownCalculator)
            End If
            If values.Count >= 7 Then
                hotStream = TryCast(values(6), Model.Stream)
            End If
            If values.Count >= 8 Then
                enclosingUnit = TryCast(values(7), Model.IUnit)
            End If
            If properties Is Nothing Then Return Visibility.Hidden

            ' With duty editable, the inlet temperature box is hidden when the hot stream has
            ' exactly one predecessor and that predecessor starts at a splitting point. With zero
            ' or several predecessors the box stays subject to the rules below.
            If canEditDuty AndAlso CurrentProperty = UnknownFlags.Tin Then
                If hotStream IsNot Nothing AndAlso calculator IsNot Nothing Then
                    Dim predecessors = CType(calculator.Network.FindPreviousStreams(hotStream), List(Of Model.Stream))
                    If predecessors.Count = 1 Then
                        If calculator.Network.IsSplittingPoint(predecessors(0).From) Then
                            Return Visibility.Hidden
                        End If
                    End If
                End If
            End If
            ' When duty is editable, a missing enclosing unit hides every checkbox, whatever flags
            ' are on.
            If canEditDuty Then
                If enclosingUnit Is Nothing Then
                    Return Visibility.Hidden
                End If
            End If

            ' Order matters. Edit mode and the ignore flag hide the box before any flag is read. A
            ' box whose own flag is on stays visible. Once any other flag is on, the rest are
            ' hidden, and with no flag on all are shown. For example, with only Tout on, only the
            ' Tout box shows.
            If isOnEditMode Then
                Return Visibility.Hidden
            ElseIf ignoreDisplayInEditModeFlag Then
                Return Visibility.Hidden
            ElseIf properties.IsOn(CShort(CurrentProperty)) Then
                Return Visibility.Visible
            ElseIf properties.CountFlagsOn > 0 Then
                Return Visibility.Hidden
            Else
                Return Visibility.Visible
            End If
        End Function

        Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Return DependencyProperty.UnsetValue
        End Function
    End Class

    Public Class IsHitTestVisibleConverter
        Implements IValueConverter
        Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            ' CBool turns Nothing into False, so the editor stays clickable until edit mode is
            ' bound.
            Dim isOnEditMode As Boolean = CBool(value)
            If isOnEditMode Then
                Return False
            Else
                Return True
            End If
        End Function

        Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Throw New NotSupportedException
        End Function
    End Class

    ''' <summary>
    ''' Displays information about the lack of active flag in the utility editor.
    ''' </summary>
    <Xml.Serialization.XmlTypeAttribute(TypeName:="NoticeTextVisibilityConverterUtilityEditor")>
    Public Class NoticeTextVisibilityConverter
        Implements IMultiValueConverter

        ''' <summary>
        ''' Every value is scanned and the last unknowns object found wins, so binding order among
        ''' the values does not matter.
        ''' </summary>
        Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim properties As UtilityExchangerEditorUnknowns = Nothing
            For Each o In values
                If TypeOf o Is UtilityExchangerEditorUnknowns Then
                    properties = CType(o, UtilityExchangerEditorUnknowns)
                End If
            Next
            If properties Is Nothing Then Return Visibility.Hidden
            ' Visible exactly when no flag is on, which is the case where the checkbox converter
            ' shows every box.
            If properties.CountFlagsOn > 0 Then
                Return Visibility.Hidden
            Else
                Return Visibility.Visible
            End If
        End Function

        Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' Changes the state of the editor via the Tin, Tout and Duty properties. Pass in a boolean value. False signifies the flag must be turned off
    ''' and true returns the flag on.
    ''' </summary>
    <Xml.Serialization.XmlTypeAttribute(TypeName:="UnknownConverterUtilityEditor")>
    Public Class UnknownConverter
        Implements IValueConverter

        Public Property TargetPropertyName As String

        Private Const PROPERTY_TIN As String = "Tin"
        Private Const PROPERTY_TOUT As String = "Tout"
        Private Const PROPERTY_DUTY As String = "Duty"

        ''' <summary>
        ''' The object is remembered so that ConvertBack changes this same instance in place instead
        ''' of a new one.
        ''' </summary>
        Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            Dim o As UtilityExchangerEditorUnknowns = TryCast(value, UtilityExchangerEditorUnknowns)
            If o Is Nothing Then Return False
            previousUnknown = o
            Select Case TargetPropertyName
                Case PROPERTY_TIN
                    ' Each name maps to one value here. ConvertBack must use the same values, or
                    ' checking a box would change a different flag from the one displayed.
                    Return o.IsOn(2)
                Case PROPERTY_TOUT
                    Return o.IsOn(4)
                Case PROPERTY_DUTY
                    Return o.IsOn(8)
            End Select
            ' An unrecognised TargetPropertyName reads as unchecked, and ConvertBack then returns
            ' the object unchanged.
            Return False
        End Function

        ''' <summary>
        ''' This state belongs to the converter instance, so each instance should serve one editor's
        ''' unknowns at a time.
        ''' </summary>
        Dim previousUnknown As UtilityExchangerEditorUnknowns = Nothing

        Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Dim val As Boolean = CBool(value)
            ' If ConvertBack runs before any Convert, a fresh unknowns object is created, holding
            ' only the flag set below.
            If previousUnknown Is Nothing Then
                previousUnknown = New UtilityExchangerEditorUnknowns
            End If
            If val Then
                Select Case TargetPropertyName
                    Case PROPERTY_TIN
                        previousUnknown.SetOn(2)
                    Case PROPERTY_TOUT
                        previousUnknown.SetOn(4)
                    Case PROPERTY_DUTY
                        previousUnknown.SetOn(8)
                End Select
            Else
                Select Case TargetPropertyName
                    Case PROPERTY_TIN
                        previousUnknown.SetOff(2)
                    Case PROPERTY_TOUT
                        previousUnknown.SetOff(4)
                    Case PROPERTY_DUTY
                        previousUnknown.SetOff(8)
                End Select
            End If

            Return previousUnknown
        End Function
    End Class

End Namespace
