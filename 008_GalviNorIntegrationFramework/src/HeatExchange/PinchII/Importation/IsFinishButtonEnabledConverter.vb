' Enables a wizard's Finish button only when a NetworkImportManager is among the bound values and
' reports itself valid; otherwise it returns False.
Namespace HeatExchange.PinchII.Importation
Public Class IsFinishButtonEnabledConverter
    Inherits NetworkWizard.AIsButtonEnabledConverter

    Public Overrides Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object
        Dim nim As Model.Importation.NetworkImportManager = Nothing
        ' With several managers present, the last one found decides.
        For Each value In values
            If TypeOf value Is Model.Importation.NetworkImportManager Then nim = value
        Next
        If nim Is Nothing Then Return False
        Return nim.IsValid
    End Function

End Class
End Namespace
