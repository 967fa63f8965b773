' Looks up boiler room equipment by name or index in the base and proposed designs held by the
' boiler-room project, and answers form-controller queries about boilers, deaerators, fuel flow
' and heat exchangers. Most methods pick a design through the project's indexer with IsProposed
' (False for base, True for proposed). When the project or design is missing they fall back to
' Nothing, -1, an empty list or a Decimal.MaxValue quantity. Name lookups ask the design for an
' equipment type and then search the matching collection, and blowdown names may carry liquid or
' flash suffixes that select a sub-part. Feedwater temperatures are memoized in a shared decimal
' cache, and stream updates and tab visibility are passed to the main controller when one is
' attached.
Option Explicit On
Option Infer Off

Imports System.Collections.Generic
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange

Imports GalviNor.Combustion.Combustible.FuelModule
Imports GalviNor.Combustion.Combustible
Imports GalviNor.Integration.Framework.BaseFramework

Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System.WaterHeater_System
Imports System.Linq

Namespace Boiler_Room
    Partial Public Class BoilerRoomController
        Inherits AUtilityController
        Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, _
        IBoilerFormController, IWaterheaterFormController, _
        IFlashCondenserFormController

#Region " Member variables "

#End Region


#Region " Member Function "
        ''' <summary>
        ''' Strips at most one decoration from an equipment name, testing the flash suffix first,
        ''' then the liquid suffix, then a resource-based prefix. Null or empty input is returned
        ''' unchanged.
        ''' </summary>
        Private Shared Function ParseEquipmentName(ByVal Name As String) As String
            Try
                If UtilModule.IsNullOrEmptyString(Name) Then Return Name
                ' A suffix is found with Contains, but the removal below always cuts that many
                ' characters from the end of the name.
                If Name.Contains(ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX, LanguageSelection.Default)) Then
                    Dim i As Integer = ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX, LanguageSelection.Default).Length
                    ' Example: a name of 12 characters with a 6-character flash suffix keeps its
                    ' first 6 characters.
                    Name = Name.Remove(Name.Length - i, i)
                ElseIf Name.Contains(ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX, LanguageSelection.Default)) Then
                    Dim i As Integer = ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX, LanguageSelection.Default).Length
                    Name = Name.Remove(Name.Length - i, i)
                ElseIf Name.StartsWith(ResourcesUtil.GetString(907, LanguageSelection.Default)) Then
                    ' The prefix branch is only reached when neither suffix is present, and it
                    ' keeps the text after the prefix.
                    Name = Name.Substring(ResourcesUtil.GetString(907, LanguageSelection.Default).Length)
                End If
            Catch ex As Exception
                Console.WriteLine(ex.ToString)
            End Try
            Return Name
        End Function

        ''' <summary>
        ''' Gives the equipment type found first in the base design and falls back to the proposed
        ''' design only when the base reports NONE. A null or empty name is NONE without a search.
        ''' </summary>
        Public Function GetEquipmentType(ByVal Name As String) As BaseEquipmentType
            If UtilModule.IsNullOrEmptyString(Name) Then Return Framework.BaseFramework.BaseEquipmentType.NONE
            Dim result As BaseEquipmentType = Framework.BaseFramework.BaseEquipmentType.NONE
            If Not mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then
                result = mobjBoilerRoomProject.BaseBoilerroom.FindEquipmentType(Name)
            End If
            ' And is not short-circuiting, but both operands are plain comparisons, so evaluating
            ' both is harmless here.
            If result = BaseEquipmentType.NONE And Not mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                result = mobjBoilerRoomProject.ProposedBoilerroom.FindEquipmentType(Name)
            End If
            Return result
        End Function
        ''' <summary>
        ''' Finds the equipment in one design by first asking for its type and then searching only
        ''' the collection for that type. Unknown types and missing designs give Nothing.
        ''' </summary>
        Public Overrides Function GetEquipment(ByVal Name As String, ByVal IsProposed As Boolean) As BaseEquipment Implements IHRToBoilerTunnel.GetEquipment
            If mobjBoilerRoomProject Is Nothing Then Return Nothing
            Dim mobjBoilerRoom As Boilerroom = mobjBoilerRoomProject(IsProposed)
            If mobjBoilerRoom Is Nothing Then Return Nothing

            Select Case mobjBoilerRoom.FindEquipmentType(Name)
                Case BaseEquipmentType.BOILER : Return mobjBoilerRoom.Boilers.Find(Name)
                Case BaseEquipmentType.BLOWDOWN
                    ' The blowdown is looked up by its sanitized name, so a name carrying a liquid
                    ' or flash suffix still finds its parent blowdown.
                    Dim mobjBlowdown As Blowdown = mobjBoilerRoom.Blowdowns.Find(BoilerRoomStringFunctions.SanitizeBlowdownName(Name))
                    If mobjBlowdown Is Nothing Then Return Nothing
                    ' The liquid suffix is tested before the flash suffix. For example, a blowdown
                    ' name plus the liquid suffix returns BlowdownLiquid, and a name with neither
                    ' suffix returns the blowdown itself.
                    If Name.Contains(ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX, LanguageSelection.Default)) Then Return mobjBlowdown.BlowdownLiquid
                    If Name.Contains(ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX, LanguageSelection.Default)) Then Return mobjBlowdown.BlowdownFlash
                    Return mobjBlowdown
                Case BaseEquipmentType.FLASHCONDENSER : Return mobjBoilerRoom.FlashCondensers.Find(Name)
                Case BaseEquipmentType.DEAERATOR : Return mobjBoilerRoom.Deaerators.Find(Name)
                Case BaseEquipmentType.ECONOMIZER : Return mobjBoilerRoom.Economizers.Find(Name)
                Case BaseEquipmentType.WATERHEATER : Return mobjBoilerRoom.WaterHeaters.Find(Name)
            End Select

            Return Nothing
        End Function

        ''' <summary>
        ''' Reports whether any of the six equipment collections in either design holds the name.
        ''' The base design is checked first and the first hit returns True.
        ''' </summary>
        Public Overrides Function ContainEquipment(ByVal Name As String) As Boolean
            Dim mobjBoilerRoom As Boilerroom = mobjBoilerRoomProject(False)
            If Not mobjBoilerRoom Is Nothing Then
                If mobjBoilerRoom.Boilers.Contains(Name) Then Return True
                If mobjBoilerRoom.Deaerators.Contains(Name) Then Return True
                If mobjBoilerRoom.Blowdowns.Contains(Name) Then Return True
                If mobjBoilerRoom.Economizers.Contains(Name) Then Return True
                If mobjBoilerRoom.FlashCondensers.Contains(Name) Then Return True
                If mobjBoilerRoom.WaterHeaters.Contains(Name) Then Return True
            End If
            mobjBoilerRoom = mobjBoilerRoomProject(True)
            If Not mobjBoilerRoom Is Nothing Then
                If mobjBoilerRoom.Boilers.Contains(Name) Then Return True
                If mobjBoilerRoom.Deaerators.Contains(Name) Then Return True
                If mobjBoilerRoom.Blowdowns.Contains(Name) Then Return True
                If mobjBoilerRoom.Economizers.Contains(Name) Then Return True
                If mobjBoilerRoom.FlashCondensers.Contains(Name) Then Return True
                If mobjBoilerRoom.WaterHeaters.Contains(Name) Then Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Same test as the overload above, limited to the design chosen by IsProposed. A missing
        ''' design leaves the flag at its default of False.
        ''' </summary>
        Public Overrides Function ContainEquipment(ByVal Name As String, ByVal IsProposed As Boolean) As Boolean
            Dim mblnContainEquipment As Boolean
            Dim mobjBoilerRoom As Boilerroom = mobjBoilerRoomProject(IsProposed)
            If mobjBoilerRoom Is Nothing Then
                mblnContainEquipment = False
            ElseIf mobjBoilerRoom.Boilers.Contains(Name) Then
                mblnContainEquipment = True
            ElseIf mobjBoilerRoom.Deaerators.Contains(Name) Then
                mblnContainEquipment = True
            ElseIf mobjBoilerRoom.Blowdowns.Contains(Name) Then
                mblnContainEquipment = True
            ElseIf mobjBoilerRoom.Economizers.Contains(Name) Then
                mblnContainEquipment = True
            ElseIf mobjBoilerRoom.FlashCondensers.Contains(Name) Then
                mblnContainEquipment = True
            ElseIf mobjBoilerRoom.WaterHeaters.Contains(Name) Then
                mblnContainEquipment = True
            End If
            Return mblnContainEquipment
        End Function

        ''' <summary>
        ''' Both overloads forward to the main controller and do nothing when none is attached.
        ''' </summary>
        Public Sub UpdateHeatRecoveryStream(ByVal Name As String, ByVal IsProposed As Boolean) Implements IStreamViewer.UpdateHeatRecoveryStream
            If _MainController Is Nothing Then Return
            _MainController.UpdateHeatRecoveryStream(Name, IsProposed)
        End Sub
        Public Sub UpdateHeatRecoveryStream(ByVal Stream As HeatRecoveryStream, ByVal IsProposed As Boolean)
            If _MainController Is Nothing Then Return
            _MainController.UpdateHeatRecoveryStream(Stream, IsProposed)
        End Sub

        ''' <summary>
        ''' With no main controller there are no tabs to show, so the answer is False.
        ''' </summary>
        Public Overrides Function IsEquipmentTabVisibile(ByVal EquipmentName As String) As Boolean
            If _MainController Is Nothing Then Return False
            Return _MainController.IsTabbedDocumentVisible(EquipmentName)
        End Function
        ''' <summary>
        ''' Any model whose GUID differs from the base design's GUID counts as proposed, including a
        ''' model that belongs to neither design.
        ''' </summary>
        Public Function IsModelProposed(ByVal Model As Boilerroom_System.Boilerroom) As Boolean
            If Model.GUID.Equals(mobjBoilerRoomProject.BaseBoilerroom.GUID) Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Gives the boiler at Index in the chosen design, or Nothing when the project or design is
        ''' missing. DirectCast fails at runtime if the stored item is not a Boiler_System.Boiler.
        ''' </summary>
        Public Function GetBoiler(ByVal Index As Integer, ByVal IsProposed As Boolean) As Boiler_System.Boiler Implements IDeaeratorFormController.GetBoiler, IBoilerFormController.GetBoiler
            Dim mobjBoiler As IBoiler = Nothing
            If mobjBoilerRoomProject Is Nothing Then Return DirectCast(mobjBoiler, Boiler_System.Boiler)
            Dim mobjBoilerRoom As Boilerroom = mobjBoilerRoomProject(IsProposed)
            If mobjBoilerRoom Is Nothing Then Return DirectCast(mobjBoiler, Boiler_System.Boiler)
            mobjBoiler = mobjBoilerRoom.Boilers.Item(Index)
            Return DirectCast(mobjBoiler, Boiler_System.Boiler)
        End Function
        ''' <summary>
        ''' Returns an empty list when the project or design is missing. Otherwise it returns the
        ''' list built by the design's deaerator collection.
        ''' </summary>
        Public Function GenerateDeaeratorNameList(ByVal IsProposed As Boolean) As IEnumerable(Of String) Implements IDeaeratorFormController.GenerateDeaeratorNameList, IBoilerFormController.GenerateDeaeratorNameList
            Dim mcolNameList As New List(Of String)
            If mobjBoilerRoomProject Is Nothing Then Return mcolNameList
            Dim mobjBoilerRoom As Boilerroom = mobjBoilerRoomProject(IsProposed)
            If mobjBoilerRoom Is Nothing Then Return mcolNameList
            mcolNameList = mobjBoilerRoom.Deaerators.NameList()
            Return mcolNameList
        End Function

        ''' <summary>
        ''' Gives the feedwater final temperature for a boiler and memoizes it per design and boiler
        ''' name. The Decimal.MaxValue temperature is the result when the project is missing.
        ''' </summary>
        Public Function CalculateBoilerFeedwaterFinalTemperature(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As Temperature Implements IDeaeratorFormController.CalculateBoilerFeedwaterFinalTemperature, IBoilerFormController.CalculateBoilerFeedwaterFinalTemperature
            Dim mResult As New Temperature(Decimal.MaxValue)
            If mobjBoilerRoomProject Is Nothing Then Return mResult
            ' The hash starts from the project alone and is XORed with the general-information
            ' hash only when a main controller is attached.
            Dim HashID As Integer = mobjBoilerRoomProject.GetHashCode()
            If _MainController IsNot Nothing Then HashID = HashID Xor _MainController.GeneralInformations.GetHashCode()

            ' The cache key joins the method name with the design, the boiler name, and the project
            ' hash XORed with the general-information hash. If either object's hash changes, earlier
            ' entries are no longer found and the value is recomputed.
            Dim cacheKey As String = "CalculateBoilerFeedwaterFinalTemperature" & If(IsProposed, "(Proposed)", "(Base)")
            Dim cachedDecimal As Decimal = marrProposedDecimalCache.GetValue(cacheKey, Boiler.Name, HashID)
            ' Only a positive cached value counts as a hit, so a stored result of zero or below is
            ' recomputed on every call. Cached values are stored and rebuilt in Celsius.
            If cachedDecimal > 0 Then Return New Temperature(cachedDecimal, Temperature.Unit.Celsius)
            If mobjBoilerRoomProject Is Nothing Then Return mResult
            Dim mobjBoilerRoom As Boilerroom = mobjBoilerRoomProject(IsProposed)
            If mobjBoilerRoom Is Nothing Then Return mResult
            mResult = mobjBoilerRoom.BoilerFeedWaterFinalTemp(Boiler, IsProposed, -1D)
            ' The cache entry is written only after a successful computation, in Celsius, under
            ' the same key, boiler name and hash that were read above.
            marrProposedDecimalCache.SetValue(cacheKey, Boiler.Name, HashID, mResult.Value(Temperature.Unit.Celsius))
            Return mResult
        End Function

        ''' <summary>
        ''' Gives the position of the named deaerator in the chosen design, or -1 when the project
        ''' or design is missing.
        ''' </summary>
        Public Function GetDeaeratorIndex(ByVal Name As String, ByVal IsProposed As Boolean) As Integer Implements IFlashCondenserFormController.GetDeaeratorIndex, IBoilerFormController.GetDeaeratorIndex
            Dim mintIndex As Integer = -1
            If mobjBoilerRoomProject Is Nothing Then Return mintIndex
            Dim mobjBoilerRoom As Boilerroom = mobjBoilerRoomProject(IsProposed)
            If mobjBoilerRoom Is Nothing Then Return mintIndex
            mintIndex = mobjBoilerRoom.Deaerators.IndexOf(Name)
            Return mintIndex
        End Function

        Public Function GetFeedWaterIndex(ByVal Name As String, ByVal IsProposed As Boolean) As Integer Implements IDeaeratorFormController.GetFeedWaterIndex
            Dim mintIndex As Integer = -1
            If mobjBoilerRoomProject Is Nothing Then Return mintIndex
            Dim mobjBoilerRoom As Boilerroom = mobjBoilerRoomProject(IsProposed)
            If mobjBoilerRoom Is Nothing Then Return mintIndex

            Return mintIndex
        End Function

        ''' <summary>
        ''' A negative index returns Nothing before the design is resolved. Other indexes go
        ''' straight to the collection's Item.
        ''' </summary>
        Public Function GetDeaerator(ByVal index As Integer, ByVal IsProposed As Boolean) As Deaerator Implements _
        IFlashCondenserFormController.GetDeaerator, IBoilerFormController.GetDeaerator
            Dim mobjDeaerator As Deaerator = Nothing
            If mobjBoilerRoomProject Is Nothing Then Return mobjDeaerator
            If index <= -1 Then Return mobjDeaerator
            Dim mobjBoilerRoom As Boilerroom = mobjBoilerRoomProject(IsProposed)
            If mobjBoilerRoom Is Nothing Then Return mobjDeaerator
            mobjDeaerator = mobjBoilerRoom.Deaerators.Item(index)
            Return mobjDeaerator
        End Function

        ''' <summary>
        ''' A null or empty name returns Nothing without searching.
        ''' </summary>
        Public Function GetDeaerator(ByVal Name As String, ByVal IsProposed As Boolean) As Deaerator Implements _
        IFlashCondenserFormController.GetDeaerator, IBoilerFormController.GetDeaerator
            Dim mobjDeaerator As Deaerator = Nothing
            If mobjBoilerRoomProject Is Nothing Then Return mobjDeaerator
            If UtilModule.IsNullOrEmptyString(Name) Then Return mobjDeaerator
            Dim mobjBoilerRoom As Boilerroom = mobjBoilerRoomProject(IsProposed)
            If mobjBoilerRoom Is Nothing Then Return mobjDeaerator
            mobjDeaerator = mobjBoilerRoom.Deaerators.Find(Name)
            Return mobjDeaerator
        End Function

        ''' <summary>
        ''' Gives the boiler's fuel mass flow from the chosen design. When the project or design is
        ''' missing the result is a Decimal.MaxValue mass flow.
        ''' </summary>
        Public Function CalculateBoilerFuelFlow(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As MassFlow Implements IBoilerFormController.CalculateBoilerFuelFlow
            Dim mFuelFlow As New MassFlow(Decimal.MaxValue)
            If mobjBoilerRoomProject Is Nothing Then Return mFuelFlow
            Dim mobjBoilerRoom As Boilerroom = mobjBoilerRoomProject(IsProposed)
            If mobjBoilerRoom Is Nothing Then Return mFuelFlow
            mFuelFlow = mobjBoilerRoom.BoilerFuelFlow(Boiler, IsProposed)
            Return mFuelFlow
        End Function

        ''' <summary>
        ''' Builds one exchanger list for a design by letting each generator append to the same
        ''' list. Exchangers appear in call order: blowdown, boiler, economizer, flash condenser,
        ''' feedwater, then deaerator. A missing design gives an empty list.
        ''' </summary>
        Public Overrides Function GenerateHeatExchangers(ByVal IsProposed As Boolean) As ExchangerList
            Dim mcolHeatExchangerList As New HeatExchange.HeatExchanger.ExchangerList()
            Dim mobjBoilerRoom As Boilerroom = mobjBoilerRoomProject(IsProposed)
            If mobjBoilerRoom Is Nothing = False Then
                Me.GenerateBlowdownExchangers(mobjBoilerRoom, mcolHeatExchangerList, IsProposed)
                Me.GenerateBoilerExchangers(mobjBoilerRoom, mcolHeatExchangerList, IsProposed)
                Me.GenerateEconomizerExchangers(mobjBoilerRoom, mcolHeatExchangerList, IsProposed)
                Me.GenerateFlashCondenserExchangers(mobjBoilerRoom, mcolHeatExchangerList, IsProposed)
                Me.GenerateFeedwaterExchangersOld(mobjBoilerRoom, mcolHeatExchangerList, IsProposed)
                Me.GenerateDeaeratorExchangers(mobjBoilerRoom, mcolHeatExchangerList, IsProposed)
            End If
            Return mcolHeatExchangerList
        End Function
#End Region
    End Class
End Namespace
