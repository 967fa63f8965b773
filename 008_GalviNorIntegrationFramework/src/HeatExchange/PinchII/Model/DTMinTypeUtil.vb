' Builds a new dictionary on each call that maps both DTMinType members to their display text,
' read from the language resources in the default language selection.
Imports System.Collections.Generic
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchII.Model
    Public Module DTMinTypeUtil
        Private Const STR_GLOBAL_CONTRIBUTION As Integer = 13032
        Private Const STR_INDIVIDUAL_CONTRIBUTION As Integer = 13033

        ''' <summary>
        ''' Each key is added once, so the result always holds exactly two entries and Add never
        ''' meets a duplicate.
        ''' </summary>
        Public Function GetDTMinTypes() As Dictionary(Of DTMinType, String)
            Dim dic As New Dictionary(Of DTMinType, String)
            dic.Add(DTMinType.GlobalContribution, ResourcesUtil.GetString(STR_GLOBAL_CONTRIBUTION, LanguageSelection.Default))
            dic.Add(DTMinType.IndividualContribution, ResourcesUtil.GetString(STR_INDIVIDUAL_CONTRIBUTION, LanguageSelection.Default))
            Return dic
        End Function
    End Module

End Namespace
