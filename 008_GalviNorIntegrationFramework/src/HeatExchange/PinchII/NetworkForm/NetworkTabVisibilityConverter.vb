' Decides whether a network form tab is shown, treating the single bound value as an ANetwork and
' using the TabName set on the converter. Anything that is not an ANetwork, Nothing included,
' collapses the tab. Visibility depends mainly on the kind of network, and for economic data also
' on the design network's optimization mode. Validation balance plays no part here; it only
' affects whether a visible tab is enabled.
Imports System.Globalization.CultureInfo
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports System.Windows

Namespace HeatExchange.PinchII.NetworkForm
    Public Class NetworkTabVisibilityConverter : Implements IValueConverter
#Region "Properties"
        ''' <summary>
        ''' Must equal one of the constants below; any other name falls through to Collapsed.
        ''' </summary>
        Public Property TabName As String
#End Region
#Region "Constants"
        Const PROPERTY_GENERAL_INFORMATION = "General Information"
        Const PROPERTY_STREAMS_TABLE = "Streams Table"
        Const PROPERTY_GRID = "Grid"
        Const PROPERTY_ANALYSIS = "Analysis"
        Const PROPERTY_ECONOMIC_DATA = "Economic data"
        Const PROPERYY_RETROFIT_OPTIONS = "Retrofit Options"
        Const PROPERTY_TARGETING_STREAMS_TABLE = "Targeting Streams Table"
        Const PROPERTY_TARGETING_EXCHANGER_TABLE = "Targeting Exchangers Table"
#End Region
        ''' <summary>
        ''' Changes the display of each tab depending on conditions set.
        ''' </summary>
        Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            Dim myNetwork As ANetwork = TryCast(value, ANetwork)
            If myNetwork Is Nothing Then Return Visibility.Collapsed
            Select Case TabName
                ' General information is shown for every kind of network.
                Case PROPERTY_GENERAL_INFORMATION
                    Return Visibility.Visible
                Case PROPERTY_STREAMS_TABLE
                    If TypeOf myNetwork Is ADesignNetwork Then
                        Return Visibility.Visible
                    Else
                        Return Visibility.Collapsed
                    End If
                Case PROPERTY_GRID
                    If TypeOf myNetwork Is ADesignNetwork Then
                        Return Visibility.Visible
                    Else
                        Return Visibility.Collapsed
                    End If
                ' Analysis is shown for design and targeting networks alike, unlike the
                ' design-only tabs around it.
                Case PROPERTY_ANALYSIS
                    Return Visibility.Visible
                ' Shown only for a design network whose OptimizationMode is Economic; any other
                ' mode, or a targeting network, collapses the tab.
                Case PROPERTY_ECONOMIC_DATA
                    If TypeOf myNetwork Is ADesignNetwork Then
                        Dim currentNetwork As ADesignNetwork = TryCast(myNetwork, ADesignNetwork)
                        If currentNetwork.OptimizationMode = OptimizationMode.enumOptimizationMode.Economic Then
                            Return Visibility.Visible
                        Else
                            Return Visibility.Collapsed
                        End If
                    Else
                        Return Visibility.Collapsed

                    End If
                Case PROPERYY_RETROFIT_OPTIONS
                    If TypeOf myNetwork Is ADesignNetwork Then
                        Return Visibility.Visible
                    Else
                        Return Visibility.Collapsed
                    End If
                ' Each targeting table is shown only for its own InputDataFormat value; a
                ' non-matching case leaves the Select and reaches the final Collapsed.
                Case PROPERTY_TARGETING_STREAMS_TABLE


                    If TypeOf myNetwork Is TargetingNetwork Then
                        If CType(myNetwork, TargetingNetwork).InputDataFormat = InputDataFormatUtil.InputDataFormat.StreamsOnly Then Return Visibility.Visible
                    End If
                Case PROPERTY_TARGETING_EXCHANGER_TABLE
                    If TypeOf myNetwork Is TargetingNetwork Then
                        If CType(myNetwork, TargetingNetwork).InputDataFormat = InputDataFormatUtil.InputDataFormat.HeatExchangers Then Return Visibility.Visible
                    End If
            End Select
            Return Visibility.Collapsed

        End Function

        ''' <summary>
        ''' Visibility is one-way, so any attempt to push a value back raises NotSupportedException.
        ''' </summary>
        Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Throw New NotSupportedException()
        End Function

    End Class
End Namespace
