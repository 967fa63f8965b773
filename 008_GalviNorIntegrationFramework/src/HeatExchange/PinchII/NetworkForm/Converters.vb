' Value converters for a stream-network data grid: one decides whether editing is disabled, one
' labels a segment cell, and two style grid group headers. GroupDataGridHeaderConverter turns a
' hot/cold value into localized header text. GroupColorHeaderDataGridConverter then takes that
' header text and picks a gradient brush by comparing it with the same resource strings. The
' resource IDs in the two header converters must stay equal, or headers fall through to the gray
' brush.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Media
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm

    ''' <summary>
    ''' return true (readony) if one is true orif the unit is locked
    ''' </summary>
    Public Class IsReadOnlyOrLockedConverter
        Implements IMultiValueConverter

        ''' <summary>
        ''' Inputs are matched by type, not by position, so binding order does not matter; if
        ''' several values share a type, the last one wins.
        ''' </summary>
        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

            Dim network As ANetwork = Nothing
            ' Assigning Nothing to a Boolean gives False, so a missing flag counts as not
            ' read-only.
            Dim cfgReadOnly As Boolean = Nothing

            For Each value In values
                If TypeOf value Is ANetwork Then
                    network = value
                ElseIf TypeOf value Is Boolean Then
                    cfgReadOnly = value
                End If
            Next

            ' A missing network, for example when a binding has not resolved yet, yields read-only
            ' rather than editable.
            If network Is Nothing Then Return (True)
            ' A RetrofitNetwork is always read-only, whatever the flag or its lock state.
            If TypeOf network Is Model.RetrofitNetwork Then Return (True)
            If cfgReadOnly = True Then Return (True)
            If network.IsLocked = True Then Return (True)

            Return (False)

        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack

            ' One-way only; any attempt to write back through this converter throws.
            Throw New NotSupportedException

        End Function

    End Class

    ''' <summary>
    ''' Formats the segment cell to display the number of segments
    ''' </summary>
    Public Class SegmentCellConverter
        Implements IValueConverter

        Private Const STR_ELLIPSE As Integer = 14004

        Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert

            ' TryCast gives Nothing for null or for any other collection type, so both cases take
            ' the first branch.
            Dim segments As CustomObservableCollection(Of Model.Stream) = TryCast(value, CustomObservableCollection(Of Model.Stream))

            If segments Is Nothing Then
                Return LanguageResources.ResourcesUtil.GetString(STR_ELLIPSE)

            ElseIf segments.Count >= 2 Then
                ' Only counts of two or more are shown as a number, e.g. 3 segments gives "3
                ' Segs."; counts of 0 or 1 fall to the plain text below.
                Return segments.Count.ToString & " Segs."

            Else
                Return "..."

            End If

        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack

            ' UnsetValue tells WPF that no value was produced, so the source is left unchanged.
            Return DependencyProperty.UnsetValue

        End Function

    End Class

    ''' <summary>
    ''' Return the background group color depending if the stream is hot or cold
    ''' </summary>
    ''' <remarks>Could have pass the color in the binding, but don't know why, but it did not work...</remarks>
    Public Class GroupColorHeaderDataGridConverter
        Implements IValueConverter

        ''' <summary>
        ''' These IDs must match those in GroupDataGridHeaderConverter, because the incoming value
        ''' is the header text that converter produced.
        ''' </summary>
        Public Const STR_HOTSTREAMS = 13043
        Public Const STR_COLDSTREAMS = 13044
        Public Const STR_HOTUTILITIES = 13081
        Public Const STR_COLDUTILITIES = 13089

        Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert

            ' CStr of Nothing gives an empty string, which matches neither group and gets the gray
            ' brush.
            Dim color As String = CStr(value)

            ' The comparison uses Or, not OrElse, so both resource lookups run on every call.
            If color = LanguageResources.ResourcesUtil.GetString(STR_HOTSTREAMS) Or color = LanguageResources.ResourcesUtil.GetString(STR_HOTUTILITIES) Then

                ' The first color is held from offset 0 to 0.35, then blends into the second color
                ' at offset 1. The angle of 90 degrees runs the gradient from top to bottom. A new
                ' brush is created on each call.
                Return New LinearGradientBrush(New GradientStopCollection(New GradientStop() {New GradientStop(ColorConverter.ConvertFromString("#ef8389"), 0),
                                                                                  New GradientStop(ColorConverter.ConvertFromString("#ef8389"), 0.35),
                                                                                  New GradientStop(ColorConverter.ConvertFromString("#ef4750"), 1)}), 90)

            ElseIf color = LanguageResources.ResourcesUtil.GetString(STR_COLDSTREAMS) Or color = LanguageResources.ResourcesUtil.GetString(STR_COLDUTILITIES) Then

                Return New LinearGradientBrush(New GradientStopCollection(New GradientStop() {New GradientStop(ColorConverter.ConvertFromString("#8cabff"), 0),
                                                                                  New GradientStop(ColorConverter.ConvertFromString("#8cabff"), 0.35),
                                                                                  New GradientStop(ColorConverter.ConvertFromString("#4d7dff"), 1)}), 90)

            Else
                ' Fallback for any text that is not one of the four localized group names.
                Return New LinearGradientBrush(New GradientStopCollection(New GradientStop() {New GradientStop(Colors.Gray, 0),
                                                                                  New GradientStop(Colors.Gray, 0.35),
                                                                                  New GradientStop(Colors.DarkGray, 1)}), 90)

            End If

        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack

            ' Returning Nothing makes any write-back push a null to the source.
            Return Nothing

        End Function

    End Class

    Public Class GroupDataGridHeaderConverter
        Implements IValueConverter

        Public Const STR_HOT_STREAMS As Integer = 13043
        Public Const STR_HOT_UTILITIES As Integer = 13081
        Public Const STR_COLD_STREAMS As Integer = 13044
        Public Const STR_COLD_UTILITIES As Integer = 13089
        Public Const STR_UNDEFINED As Integer = 14139

        ''' <summary>
        ''' When True, the labels use the utility resource strings in place of the stream ones.
        ''' </summary>
        Public Property ShowUtilities As Boolean = False

        Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert

            ' The value is converted implicitly to the enum, so a null value becomes the enum's
            ' default member.
            Dim hotorcold As HeatExchange.Stream.HotColdOrUndefined = value
            Select Case hotorcold
                Case HeatExchange.Stream.HotColdOrUndefined.Cold
                    If ShowUtilities Then
                        Return LanguageResources.ResourcesUtil.GetString(STR_COLD_UTILITIES)
                    Else
                        Return LanguageResources.ResourcesUtil.GetString(STR_COLD_STREAMS)
                    End If
                Case HeatExchange.Stream.HotColdOrUndefined.Hot
                    If ShowUtilities Then
                        Return LanguageResources.ResourcesUtil.GetString(STR_HOT_UTILITIES)
                    Else
                        Return LanguageResources.ResourcesUtil.GetString(STR_HOT_STREAMS)
                    End If
                Case HeatExchange.Stream.HotColdOrUndefined.Undefined
                    Return LanguageResources.ResourcesUtil.GetString(STR_UNDEFINED)
                ' Any enum value outside the three named cases gets the same label as Undefined.
                Case Else
                    Return LanguageResources.ResourcesUtil.GetString(STR_UNDEFINED)
            End Select

        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' Binding.DoNothing leaves the source untouched if the header is ever written back.
            Return Binding.DoNothing
        End Function
    End Class

End Namespace
