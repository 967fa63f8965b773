' Decides whether a network form tab is enabled, from the ANetwork found among the multi-binding
' values and the tab named by TabName. Convert scans every bound value and keeps the last
' ANetwork, so the other values only trigger re-evaluation; with no ANetwork the tab is disabled.
' Design networks unlock tabs step by step as their stream and grid validation tools report
' balance. Targeting networks enable only the table that matches their input data format.
Imports System.Globalization.CultureInfo
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports System.Windows
Namespace HeatExchange.PinchII.NetworkForm
    Public Class NetworkTabIsEnabledConverter : Implements IMultiValueConverter

#Region "Properties"
        ''' <summary>
        ''' Must equal one of the constants below exactly; any other text makes Convert return
        ''' False.
        ''' </summary>
        Public Property TabName As String
#End Region
#Region "Constants"
        Const PROPERTY_GENERAL_INFORMATION = "General Information"
        Const PROPERTY_STREAMS_TABLE = "Streams Table"
        Const PROPERTY_GRID = "Grid"
        Const PROPERTY_ANALYSIS = "Analysis"
        Const PROPERTY_ECONOMIC_DATA = "Economic Data"
        Const PROPERYY_RETROFIT_OPTIONS = "Retrofit Options"
        Const PROPERTY_TARGETING_STREAMS_TABLE = "Targeting Streams Table"
        Const PROPERTY_TARGETING_EXCHANGER_TABLE = "Targeting Exchangers Table"
#End Region

        Public Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim myNetwork As ANetwork = Nothing
            For Each value In values
                If TypeOf value Is ANetwork Then
                    myNetwork = value
                End If
            Next
            If myNetwork Is Nothing Then Return False
            Select Case TabName
                Case PROPERTY_GENERAL_INFORMATION
                    Return True
                Case PROPERTY_STREAMS_TABLE
                    If TypeOf myNetwork Is ADesignNetwork Then
                        Return True
                    End If
                ' The grid needs balanced streams and at least one network item; for example, a
                ' balanced stream set with zero items still leaves the tab disabled. Targeting
                ' networks never enable it.
                Case PROPERTY_GRID
                    If TypeOf myNetwork Is ADesignNetwork Then
                        Dim currentNetwork As ADesignNetwork = TryCast(myNetwork, ADesignNetwork)
                        If currentNetwork IsNot Nothing Then
                            If currentNetwork.StreamsValidationTool.Balanced AndAlso
                                myNetwork.NetworkItems.Count > 0 Then
                                Return True
                            End If
                        End If
                    End If
                ' A design network needs both validation tools balanced plus at least one item,
                ' whereas a targeting network needs only its own Balanced flag, with no item count
                ' check.
                Case PROPERTY_ANALYSIS
                    If TypeOf myNetwork Is ADesignNetwork Then
                        Dim currentNetwork As ADesignNetwork = myNetwork
                        If currentNetwork.StreamsValidationTool.Balanced AndAlso
                            currentNetwork.GridValidationTool.Balanced AndAlso
                            myNetwork.NetworkItems.Count > 0 Then
                            Return True
                        End If
                    ElseIf TypeOf myNetwork Is TargetingNetwork Then
                        If DirectCast(myNetwork, TargetingNetwork).Balanced Then Return True
                    End If
                ' Same test as the design branch of Analysis, but targeting networks are never
                ' enabled here.
                Case PROPERTY_ECONOMIC_DATA
                    If TypeOf myNetwork Is ADesignNetwork Then
                        Dim currentNetwork As ADesignNetwork = myNetwork
                        If currentNetwork.StreamsValidationTool.Balanced AndAlso
                            currentNetwork.GridValidationTool.Balanced AndAlso
                            myNetwork.NetworkItems.Count > 0 Then
                            Return True
                        End If
                    End If
                ' Relies on the design network's own Balanced property instead of the two
                ' validation tools, still requiring at least one item.
                Case PROPERYY_RETROFIT_OPTIONS
                    If TypeOf myNetwork Is ADesignNetwork Then
                        If DirectCast(myNetwork, ADesignNetwork).Balanced AndAlso
                        myNetwork.NetworkItems.Count > 0 Then
                            Return True
                        End If
                    End If
                ' Each targeting table is enabled only for its own InputDataFormat value, so a
                ' given targeting network never enables both tables.
                Case PROPERTY_TARGETING_STREAMS_TABLE
                    If TypeOf myNetwork Is TargetingNetwork Then
                        If DirectCast(myNetwork, TargetingNetwork).InputDataFormat = InputDataFormatUtil.InputDataFormat.StreamsOnly Then
                            Return True
                        End If
                    End If
                Case PROPERTY_TARGETING_EXCHANGER_TABLE
                    If TypeOf myNetwork Is TargetingNetwork Then
                        If DirectCast(myNetwork, TargetingNetwork).InputDataFormat = InputDataFormatUtil.InputDataFormat.HeatExchangers Then
                            Return True
                        End If
                    End If
            End Select
            ' Reached by unknown tab names and by every case whose condition failed, since those
            ' cases fall out of the Select without returning.
            Return False
        End Function

        ''' <summary>
        ''' Tab enabling is one-way; nothing is written back to the bound values.
        ''' </summary>
        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Return DependencyProperty.UnsetValue
        End Function
    End Class
End Namespace
