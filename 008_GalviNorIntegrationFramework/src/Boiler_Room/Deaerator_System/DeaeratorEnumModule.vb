' Converts deaerator enum values to and from display text, and maps orifice-diameter members to
' Decimal values. Each To-string function is a Select Case over the enum. Each Parse function
' calls the matching To-string for every member in turn and returns the first member whose text
' equals the input, so a pair must be changed together. Vent-flow text comes from the language
' resources for the currently selected language, so text produced under another language may no
' longer parse. Unmatched input parses to None, and unlisted values give empty text or zero.
Imports System.Xml.Serialization

Namespace Boiler_Room.Deaerator_System

    Public Module DeaeratorEnumModule
        ''' <summary>
        ''' Maps each VentFlowEstimation member to a fixed resource id and looks the text up in the
        ''' current language. ParseVentFlowEstimation calls this same function to build its cases,
        ''' so changing an id changes both directions at once.
        ''' </summary>
        Public Function VentFlowEstimationToString(ByVal value As GalviNor.Integration.Framework.Boiler_Room.Deaerator_System.VentFlowEstimation) As String
            Select Case value
                Case VentFlowEstimation.None
                    Return LanguageResources.ResourcesUtil.GetString(1510, LanguageResources.LanguageSelection.Current)
                Case VentFlowEstimation.Open
                    Return LanguageResources.ResourcesUtil.GetString(1511, LanguageResources.LanguageSelection.Current)
                Case VentFlowEstimation.Orifice
                    Return LanguageResources.ResourcesUtil.GetString(1512, LanguageResources.LanguageSelection.Current)
                Case VentFlowEstimation.HalfKilo
                    Return LanguageResources.ResourcesUtil.GetString(1513, LanguageResources.LanguageSelection.Current)
                Case VentFlowEstimation.TwoKilo
                    Return LanguageResources.ResourcesUtil.GetString(1514, LanguageResources.LanguageSelection.Current)
                Case VentFlowEstimation.SpecificValue
                    Return LanguageResources.ResourcesUtil.GetString(1515, LanguageResources.LanguageSelection.Current)
                ' Values outside the six listed members give empty text rather than an error.
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' Inverse of VentFlowEstimationToString: every Case calls it again, so one parse can do up
        ''' to six resource lookups in the current language. If two members ever resolved to
        ''' identical text, the earlier Case would win.
        ''' </summary>
        Public Function ParseVentFlowEstimation(ByVal value As String) As GalviNor.Integration.Framework.Boiler_Room.Deaerator_System.VentFlowEstimation
            Select Case value
                Case (VentFlowEstimationToString(VentFlowEstimation.None))
                    Return VentFlowEstimation.None
                Case (VentFlowEstimationToString(VentFlowEstimation.Open))
                    Return VentFlowEstimation.Open
                Case (VentFlowEstimationToString(VentFlowEstimation.Orifice))
                    Return VentFlowEstimation.Orifice
                Case (VentFlowEstimationToString(VentFlowEstimation.HalfKilo))
                    Return VentFlowEstimation.HalfKilo
                Case (VentFlowEstimationToString(VentFlowEstimation.TwoKilo))
                    Return VentFlowEstimation.TwoKilo
                Case (VentFlowEstimationToString(VentFlowEstimation.SpecificValue))
                    Return VentFlowEstimation.SpecificValue
                ' Unknown text is read as None, the same result as None's own text, so callers
                ' cannot tell the two apart.
                Case Else
                    Return VentFlowEstimation.None
            End Select
        End Function

        ''' <summary>
        ''' Returns a fixed Decimal for each orifice member, and the values rise in member order,
        ''' e.g. Deux gives 52.5 and Dix gives 254.5. CType turns each Double literal into Decimal.
        ''' </summary>
        Public Function ConvertDeaeratorOrificeDiametreToNominalMillimetre(ByVal value As GalviNor.Integration.Framework.Boiler_Room.Deaerator_System.DeaeratorOrificeDiametre) As Decimal
            Select Case value
                Case (DeaeratorOrificeDiametre.UnQuart)
                    Return CType(9.2, Decimal)
                Case (DeaeratorOrificeDiametre.TroisHuit)
                    Return CType(12.5, Decimal)
                Case (DeaeratorOrificeDiametre.UnDemi)
                    Return CType(15.8, Decimal)
                Case (DeaeratorOrificeDiametre.TroisQuart)
                    Return CType(21, Decimal)
                Case (DeaeratorOrificeDiametre.Un)
                    Return CType(26.6, Decimal)
                Case (DeaeratorOrificeDiametre.UnEtQuart)
                    Return CType(35.1, Decimal)
                Case (DeaeratorOrificeDiametre.UnEtDemi)
                    Return CType(40.9, Decimal)
                Case (DeaeratorOrificeDiametre.Deux)
                    Return CType(52.5, Decimal)
                Case (DeaeratorOrificeDiametre.DeuxEtDemi)
                    Return CType(62.7, Decimal)
                Case (DeaeratorOrificeDiametre.Trois)
                    Return CType(77.9, Decimal)
                Case (DeaeratorOrificeDiametre.TroisEtDemi)
                    Return CType(90.1, Decimal)
                Case (DeaeratorOrificeDiametre.Quatre)
                    Return CType(102.3, Decimal)
                Case (DeaeratorOrificeDiametre.Cinq)
                    Return CType(128.2, Decimal)
                Case (DeaeratorOrificeDiametre.Six)
                    Return CType(154.1, Decimal)
                Case (DeaeratorOrificeDiametre.Huit)
                    Return CType(202.7, Decimal)
                Case (DeaeratorOrificeDiametre.Dix)
                    Return CType(254.5, Decimal)
                ' None and any unlisted value fall here and yield 0, so callers that divide by or
                ' square this result must handle zero.
                Case Else
                    Return 0
            End Select
        End Function

        ''' <summary>
        ''' The doubled quote inside each literal emits a single inch sign, so UnQuart gives 1/4, a
        ''' space and a quote. Whole and plain-fraction sizes have a space before the quote, while
        ''' mixed sizes such as 1 1/4 have none. ParseOrificeDiametre matches this text, so keep the
        ''' spacing as it is.
        ''' </summary>
        Public Function OrificeDiametreToString(ByVal value As GalviNor.Integration.Framework.Boiler_Room.Deaerator_System.DeaeratorOrificeDiametre) As String
            Select Case value
                Case DeaeratorOrificeDiametre.None
                    Return String.Empty
                Case (DeaeratorOrificeDiametre.UnQuart)
                    Return "1/4 """
                Case (DeaeratorOrificeDiametre.TroisHuit)
                    Return "3/8 """
                Case (DeaeratorOrificeDiametre.UnDemi)
                    Return "1/2 """
                Case (DeaeratorOrificeDiametre.TroisQuart)
                    Return "3/4 """
                Case (DeaeratorOrificeDiametre.Un)
                    Return "1 """
                Case (DeaeratorOrificeDiametre.UnEtQuart)
                    Return "1 1/4"""
                Case (DeaeratorOrificeDiametre.UnEtDemi)
                    Return "1 1/2"""
                Case (DeaeratorOrificeDiametre.Deux)
                    Return "2 """
                Case (DeaeratorOrificeDiametre.DeuxEtDemi)
                    Return "2 1/2"""
                Case (DeaeratorOrificeDiametre.Trois)
                    Return "3 """
                Case (DeaeratorOrificeDiametre.TroisEtDemi)
                    Return "3 1/2"""
                Case (DeaeratorOrificeDiametre.Quatre)
                    Return "4 """
                Case (DeaeratorOrificeDiametre.Cinq)
                    Return "5 """
                Case (DeaeratorOrificeDiametre.Six)
                    Return "6 """
                Case (DeaeratorOrificeDiametre.Huit)
                    Return "8 """
                Case (DeaeratorOrificeDiametre.Dix)
                    Return "10 """
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' Compares the input against OrificeDiametreToString for each member in order. For
        ''' example, 2 1/2 followed directly by a quote returns DeuxEtDemi, but the same size
        ''' written with a space before the quote matches nothing and returns None.
        ''' </summary>
        Public Function ParseOrificeDiametre(ByVal value As String) As GalviNor.Integration.Framework.Boiler_Room.Deaerator_System.DeaeratorOrificeDiametre
            Select Case value
                Case (OrificeDiametreToString(DeaeratorOrificeDiametre.UnQuart))
                    Return DeaeratorOrificeDiametre.UnQuart
                Case (OrificeDiametreToString(DeaeratorOrificeDiametre.TroisHuit))
                    Return DeaeratorOrificeDiametre.TroisHuit
                Case (OrificeDiametreToString(DeaeratorOrificeDiametre.UnDemi))
                    Return DeaeratorOrificeDiametre.UnDemi
                Case (OrificeDiametreToString(DeaeratorOrificeDiametre.TroisQuart))
                    Return DeaeratorOrificeDiametre.TroisQuart
                Case (OrificeDiametreToString(DeaeratorOrificeDiametre.Un))
                    Return DeaeratorOrificeDiametre.Un
                Case (OrificeDiametreToString(DeaeratorOrificeDiametre.UnEtQuart))
                    Return DeaeratorOrificeDiametre.UnEtQuart
                Case (OrificeDiametreToString(DeaeratorOrificeDiametre.UnEtDemi))
                    Return DeaeratorOrificeDiametre.UnEtDemi
                Case (OrificeDiametreToString(DeaeratorOrificeDiametre.Deux))
                    Return DeaeratorOrificeDiametre.Deux
                Case (OrificeDiametreToString(DeaeratorOrificeDiametre.DeuxEtDemi))
                    Return DeaeratorOrificeDiametre.DeuxEtDemi
                Case (OrificeDiametreToString(DeaeratorOrificeDiametre.Trois))
                    Return DeaeratorOrificeDiametre.Trois
                Case (OrificeDiametreToString(DeaeratorOrificeDiametre.TroisEtDemi))
                    Return DeaeratorOrificeDiametre.TroisEtDemi
                Case (OrificeDiametreToString(DeaeratorOrificeDiametre.Quatre))
                    Return DeaeratorOrificeDiametre.Quatre
                Case (OrificeDiametreToString(DeaeratorOrificeDiametre.Cinq))
                    Return DeaeratorOrificeDiametre.Cinq
                Case (OrificeDiametreToString(DeaeratorOrificeDiametre.Six))
                    Return DeaeratorOrificeDiametre.Six
                Case (OrificeDiametreToString(DeaeratorOrificeDiametre.Huit))
                    Return DeaeratorOrificeDiametre.Huit
                Case (OrificeDiametreToString(DeaeratorOrificeDiametre.Dix))
                    Return DeaeratorOrificeDiametre.Dix
                ' No Case covers None's own text, so it and any unmatched string both return None.
                Case Else
                    Return DeaeratorOrificeDiametre.None
            End Select
        End Function
    End Module


End Namespace
