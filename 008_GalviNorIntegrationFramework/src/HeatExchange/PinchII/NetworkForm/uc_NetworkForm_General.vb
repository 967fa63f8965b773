' Provides WPF binding converters for the network form. NetworkModeConverter turns a network or an
' analysis type into its display string and maps that string back to the analysis type.
' IsApplyButtonEnabledConverter reduces a set of bound values to whether Apply is enabled.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
    #Disable Warning
    Public Class NetworkModeConverter
        Implements System.Windows.Data.IValueConverter
        Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            Dim analysisType As Model.AnalysisTypeUtil.AnalysisType

            ' A design network maps to Design and any other network to TargetingOnly, so callers
            ' can bind the network itself.
            If TypeOf value Is ANetwork Then

                Dim tempNetwork As ANetwork = TryCast(value, ANetwork)
                If tempNetwork Is Nothing Then
                    Return ""
                End If

                If TypeOf tempNetwork Is ADesignNetwork Then
                    analysisType = Model.AnalysisTypeUtil.AnalysisType.Design
                Else
                    analysisType = Model.AnalysisTypeUtil.AnalysisType.TargetingOnly
                End If
            ElseIf TypeOf value Is AnalysisTypeUtil.AnalysisType Then
                analysisType = CType(value, Model.AnalysisTypeUtil.AnalysisType)
            Else
                ' Values of other types show as an empty string.
                Return ""
            End If
            Return Model.AnalysisTypeUtil.NetworkModeToString(analysisType)
        End Function

        Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            ' DoNothing leaves the bound source unchanged when the text is empty.
            If (Util.IsNullOrEmptyString(CStr(value))) Then
                Return System.Windows.Data.Binding.DoNothing
            End If

            ' Matches against the same strings Convert produces, so a round trip returns the
            ' original mode, and unrecognised text changes nothing.
            If value.Equals(Model.AnalysisTypeUtil.NetworkModeToString(Model.AnalysisTypeUtil.AnalysisType.Design)) Then
                Return Model.AnalysisTypeUtil.AnalysisType.Design
            ElseIf value.Equals(Model.AnalysisTypeUtil.NetworkModeToString(Model.AnalysisTypeUtil.AnalysisType.TargetingOnly)) Then
                Return Model.AnalysisTypeUtil.AnalysisType.TargetingOnly
            End If

            Return System.Windows.Data.Binding.DoNothing
        End Function

    End Class


    Public Class IsApplyButtonEnabledConverter
        Implements System.Windows.Data.IMultiValueConverter

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim network As ANetwork = Nothing
            ' Values that are not networks are ignored, and if several are present the last
            ' network wins.
            For Each value As Object In values
                If TypeOf value Is ANetwork Then network = DirectCast(value, ANetwork)
            Next

            If network Is Nothing Then
                Return False
            End If

            ' Retrofit and locked networks both disable Apply, and so does the absence of any
            ' network.
            If TypeOf network Is RetrofitNetwork Then
                Return False
            End If

            If network.IsLocked Then
                Return False
            End If

            Return True
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            ' Only one-way bindings are supported.
            Throw New System.NotSupportedException()
        End Function
    End Class
    #Enable Warning
End Namespace
