' Builds the refrigeration toolbar and the room context menu, wiring each item to an
' equipment-creation or results handler. Every item except the new-compressor one is enabled only
' when ContainAtLeastOneCompressor returns True. The class also validates the baseline and
' proposed models into one shared error stack and reads a compressor's savings fraction by name.
' GenerateHeatExchangers picks the baseline or proposed model from a flag and hands one
' ExchangerList, with that flag, to five generator routines in turn. The supercharger routine adds
' an exchanger record for each supercharger with positive, valid heat recovery, tied to its heat
' recovery stream by name and GUID.
Imports GalviNor.Util.Form
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports System.ComponentModel
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.Refrigeration.RefEnum
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports GalviNor.Util.Collections
Imports GalviNor.Util.Settings
Namespace Refrigeration
    Partial Public Class RefrigerationController
        Inherits AComplexUtilityController
        Implements IRefrigerationResultsBuilderToControllerTunnel

        ''' <summary>
        ''' Populate the toolbar of the framework
        ''' </summary>
        ''' <param name="DisplayName">Flag to display the name in the toolbar buttons when True</param>
        ''' <param name="DisplaySeparator">Flag to display the group delimiter before the tool item when True</param>
        ''' <param name="CurrentToolbar">Input Toolbar if not empty</param>
        ''' <returns>The available controller toolbar</returns>
        ''' <remarks></remarks>
        Public Overrides Function CreateControllerToolBar(ByVal DisplayName As Boolean, ByVal DisplaySeparator As Boolean, Optional ByRef CurrentToolBar As CustomControl.Divelements.SandBar.ToolBar = Nothing) As CustomControl.Divelements.SandBar.ToolBar
            Dim NewToolBar As TD.SandBar.ToolBar

            ' A toolbar supplied by the caller is reused rather than replaced, and CurrentToolBar
            ' itself is never reassigned even though it is passed ByRef.
            If CurrentToolBar IsNot Nothing Then
                NewToolBar = CurrentToolBar
            Else
                NewToolBar = New BaseFramework.CustomControl.Divelements.SandBar.ToolBar
            End If

            ' Clearing first makes the method rebuild the toolbar from scratch, so calling it
            ' again on the same toolbar does not duplicate buttons, but it also drops any items
            ' added elsewhere.
            NewToolBar.Items.Clear()
            NewToolBar.Text = GetString(STR_REFRIGERATION)
            ' The toolbar and each button get a fixed English Tag that does not depend on the
            ' localized Text, so tags stay stable across languages.
            NewToolBar.Tag = "Refrigeration"

            Dim button As TD.SandBar.ButtonItem

            'add new compressor
            button = New TD.SandBar.ButtonItem
            NewToolBar.Items.Add(button)
            ' With DisplayName False a button shows only its image and tooltip, because Text is
            ' left unset.
            If DisplayName Then
                button.Text = GetString(STR_COMPRESSOR)
            End If
            button.ToolTipText = GetString(2242)
            button.Tag = "Compressor"
            button.Image = BaseMainController.EquipmentTypetoImage(BaseFramework.BaseEquipmentType.CompressorRefrigeration, BaseFramework.enumImageSize._16x16pixel)
            ' BeginGroup is set on every button, not only the first, so with DisplaySeparator True
            ' each button starts its own group.
            button.BeginGroup = DisplaySeparator
            ' The compressor button is the only toolbar item whose Enabled value is never set from
            ' ContainAtLeastOneCompressor, so a compressor can always be added.
            AddHandler button.Activate, AddressOf NewCompressor

            'add new desuperheater
            button = New TD.SandBar.ButtonItem
            NewToolBar.Items.Add(button)
            If DisplayName Then
                button.Text = GetString(STR_DESUPERHEATER)
            End If
            button.ToolTipText = GetString(STR_DESUPERHEATER)
            button.Tag = "Desuperheater"
            button.Image = BaseMainController.EquipmentTypetoImage(BaseFramework.BaseEquipmentType.Desuperheater, BaseFramework.enumImageSize._16x16pixel)
            ' ContainAtLeastOneCompressor is evaluated once per button when the toolbar is built.
            ' The enabled state is therefore a snapshot and changes only when the toolbar is built
            ' again.
            button.Enabled = ContainAtLeastOneCompressor()
            button.BeginGroup = DisplaySeparator
            AddHandler button.Activate, AddressOf NewDesuperheater

            ' add new oil cooler
            button = New TD.SandBar.ButtonItem
            NewToolBar.Items.Add(button)
            If DisplayName Then
                button.Text = GetString(STR_OIL_COOLER)
            End If
            button.ToolTipText = GetString(STR_OIL_COOLER)
            button.Tag = "Oil cooler"
            button.Image = BaseMainController.EquipmentTypetoImage(BaseFramework.BaseEquipmentType.OilCoolerRefrigeration, BaseFramework.enumImageSize._16x16pixel)
            button.Enabled = ContainAtLeastOneCompressor()
            button.BeginGroup = DisplaySeparator
            AddHandler button.Activate, AddressOf NewOilcooler

            'add new subcooler
            button = New TD.SandBar.ButtonItem
            NewToolBar.Items.Add(button)
            If DisplayName Then
                button.Text = GetString(STR_SUBCOOLER)
            End If
            button.ToolTipText = GetString(STR_SUBCOOLER)
            button.Tag = "Subcooler"
            button.Image = BaseMainController.EquipmentTypetoImage(BaseFramework.BaseEquipmentType.Subcooler, BaseFramework.enumImageSize._16x16pixel)
            button.Enabled = ContainAtLeastOneCompressor()
            button.BeginGroup = DisplaySeparator
            AddHandler button.Activate, AddressOf NewSubcooler

            'add new Supercharger
            button = New TD.SandBar.ButtonItem
            NewToolBar.Items.Add(button)
            If DisplayName Then
                button.Text = GetString(STR_SUPERCHARGER)
            End If
            button.ToolTipText = GetString(STR_SUPERCHARGER)
            button.Tag = "Supercharger"
            button.Image = BaseMainController.EquipmentTypetoImage(BaseFramework.BaseEquipmentType.SuperCharger, BaseFramework.enumImageSize._16x16pixel)
            button.Enabled = ContainAtLeastOneCompressor()
            button.BeginGroup = DisplaySeparator
            AddHandler button.Activate, AddressOf NewSupercharger


            'add new heat recovery
            button = New TD.SandBar.ButtonItem()
            NewToolBar.Items.Add(button)
            If DisplayName Then
                button.Text = GetString(STR_HEAT_RECOVERY_SMALL)
            End If
            button.ToolTipText = GetString(STR_HEAT_RECOVERY_SMALL)
            button.Tag = "Heat recovery"
            button.Image = BaseMainController.EquipmentTypetoImage(BaseFramework.BaseEquipmentType.HeatRecovery, BaseFramework.enumImageSize._16x16pixel)
            button.Enabled = ContainAtLeastOneCompressor()
            button.BeginGroup = DisplaySeparator
            AddHandler button.Activate, AddressOf NewHeatRecoveryStream


            ' Results summary
            button = New TD.SandBar.ButtonItem()
            NewToolBar.Items.Add(button)
            If DisplayName Then
                button.Text = GetString(STR_RESULTS_SUMMARY_SMALL)
            End If
            button.ToolTipText = GetString(STR_RESULTS_SUMMARY_SMALL)
            button.Tag = "Results summary"
            button.Image = BaseMainController.EquipmentTypetoImage(BaseFramework.BaseEquipmentType.RESULTS_SUMMARY, BaseFramework.enumImageSize._16x16pixel)
            ' The results summary needs a compressor too, like every other item after the first.
            button.Enabled = ContainAtLeastOneCompressor()
            button.BeginGroup = DisplaySeparator
            AddHandler button.Activate, AddressOf ShowGlobalResults_Click
            ' When a toolbar was passed in, this is that same instance, now refilled.
            Return NewToolBar
        End Function

        ''' <summary>
        ''' Generate the context menu to create a new equipment depending on the
        ''' selected room
        ''' </summary>
        ''' <param name="Menu">Context menu</param>
        ''' <returns>Generated context menu</returns>
        Public Overloads Function GenerateContextMenu_LevelRoom(ByRef Menu As CustomContextMenuStrip) As CustomContextMenuStrip
            ' A Nothing menu yields a new, empty strip. No items are added in that case.
            If Menu Is Nothing Then
                Return New CustomContextMenuStrip
            End If
            Dim cms As System.Windows.Forms.ToolStripMenuItem

            ' The compressor check runs once here and is shared by all menu items, unlike the
            ' toolbar, which calls it for each button.
            Dim bHasCompressor As Boolean = Me.ContainAtLeastOneCompressor()

            'add a new compressor
            cms = New Windows.Forms.ToolStripMenuItem(GetString(STR_NEW_COMPRESSOR_DOTS))
            AddHandler cms.Click, AddressOf NewCompressor
            cms.Image = BaseMainController.EquipmentTypetoImage(BaseFramework.BaseEquipmentType.CompressorRefrigeration, BaseFramework.enumImageSize._16x16pixel)
            ' Items are appended to whatever the menu already holds. The menu is never cleared, so
            ' calling this twice on the same strip adds every item twice.
            Menu.Items.Add(cms)

            'add a new desuperheater
            cms = New System.Windows.Forms.ToolStripMenuItem(GetString(STR_NEW_DESUPERHEATER_DOTS))
            cms.Enabled = bHasCompressor
            AddHandler cms.Click, AddressOf NewDesuperheater
            cms.Image = BaseMainController.EquipmentTypetoImage(BaseFramework.BaseEquipmentType.Desuperheater, BaseFramework.enumImageSize._16x16pixel)
            Menu.Items.Add(cms)

            'add a new oil cooler
            cms = New Windows.Forms.ToolStripMenuItem(GetString(STR_NEW_OIL_COOLER_DOTS))
            cms.Enabled = bHasCompressor
            AddHandler cms.Click, AddressOf NewOilcooler
            cms.Image = BaseMainController.EquipmentTypetoImage(BaseFramework.BaseEquipmentType.OilCoolerRefrigeration, BaseFramework.enumImageSize._16x16pixel)
            Menu.Items.Add(cms)

            'add a new subcooler
            cms = New Windows.Forms.ToolStripMenuItem(GetString(STR_NEW_SUBCOOLER_DOTS))
            cms.Enabled = bHasCompressor
            AddHandler cms.Click, AddressOf NewSubcooler
            cms.Image = BaseMainController.EquipmentTypetoImage(BaseFramework.BaseEquipmentType.Subcooler, BaseFramework.enumImageSize._16x16pixel)
            Menu.Items.Add(cms)

            'add a new Supercharger
            cms = New Windows.Forms.ToolStripMenuItem(GetString(STR_SUPERCHARGER_DOTS))
            cms.Enabled = bHasCompressor
            AddHandler cms.Click, AddressOf NewSupercharger
            cms.Image = BaseMainController.EquipmentTypetoImage(BaseFramework.BaseEquipmentType.SuperCharger, BaseFramework.enumImageSize._16x16pixel)
            Menu.Items.Add(cms)

            ' Separators split the menu into three groups: equipment creation, heat recovery and
            ' results summary.
            Menu.Items.Add(New Windows.Forms.ToolStripSeparator)

            'add new heat recovery
            cms = New System.Windows.Forms.ToolStripMenuItem(GetString(STR_NEW_HEAT_RECOVERY_DOTS))
            cms.Enabled = bHasCompressor
            AddHandler cms.Click, AddressOf NewStream
            cms.Image = BaseMainController.EquipmentTypetoImage(BaseFramework.BaseEquipmentType.HeatRecovery, BaseFramework.enumImageSize._16x16pixel)
            Menu.Items.Add(cms)

            Menu.Items.Add(New Windows.Forms.ToolStripSeparator)

            ' Results summary
            cms = New System.Windows.Forms.ToolStripMenuItem(GetString(STR_RESULTS_SUMMARY))
            cms.Enabled = bHasCompressor
            AddHandler cms.Click, AddressOf ShowGlobalResults_Click
            cms.Image = BaseMainController.EquipmentTypetoImage(BaseFramework.BaseEquipmentType.RESULTS_SUMMARY, BaseFramework.enumImageSize._16x16pixel)
            Menu.Items.Add(cms)

            ' The caller's own menu instance is returned, now with the new items appended.
            Return Menu
        End Function
        ''' <summary>
        ''' Gets the %age of savings of the specified equipment
        ''' </summary>
        ''' <param name="equipmentName">The equipment name</param>
        ''' <param name="IsProposed">The model type</param>
        ''' <returns>The %age of savings</returns>
        Public Function GetSavingPourcentageOf(ByVal equipmentName As String, ByVal IsProposed As Boolean) As Decimal

            ' IsProposed False searches the baseline model, and True searches the proposed model.
            If Not IsProposed Then 'baseline
                Dim equip As BaseEquipment = mobjModelBase.Equipments.Find(equipmentName)
                ' TypeOf is False for Nothing, so an unknown name and a non-compressor both fall
                ' through to the final return.
                If TypeOf equip Is Compressor Then
                    Return CType(equip, Compressor).SavingPourcentageFract
                End If
            Else
                Dim equip As BaseEquipment = mobjModelProposed.Equipments.Find(equipmentName)

                If TypeOf equip Is Compressor Then
                    Return CType(equip, Compressor).SavingPourcentageFract
                End If
            End If
            ' Returning Nothing from a Decimal function gives 0D, so a missing or non-compressor
            ' equipment reads the same as a compressor with zero savings.
            Return Nothing
        End Function

        ''' <summary>
        ''' Validates all model(s) data contained by this controller
        ''' </summary>
        ''' <param name="ErrorStack">Input error stack</param>
        ''' <returns>The pass error stack</returns>
        ''' <remarks></remarks>
        Public Overrides Function ValidateAll(Optional ByVal ErrorStack As Stack(Of GalviNor.Integration.Framework.BaseFramework.ValidationItem) = Nothing) As Stack(Of GalviNor.Integration.Framework.BaseFramework.ValidationItem)
            ' Only the outermost call creates the stack, so bIsMainCaller marks the call that owns
            ' it and must log it.
            Dim bIsMainCaller As Boolean = False
            If ErrorStack Is Nothing Then
                ErrorStack = New Stack(Of ValidationItem)
                bIsMainCaller = True
            End If

            ' Baseline errors are pushed before proposed ones, so when the stack is read,
            ' proposed-model errors come out first.
            If mobjModelBase IsNot Nothing Then
                ErrorStack = mobjModelBase.ValidateAll(ErrorStack)
            End If

            If mobjModelProposed IsNot Nothing Then
                ErrorStack = mobjModelProposed.ValidateAll(ErrorStack)
            End If
            ' Logging only in the owning call keeps nested calls that share this stack from adding
            ' the same errors to the log twice.
            If bIsMainCaller Then
                _MainController.AddErrorLog(ErrorStack)
            End If
            Return ErrorStack
        End Function

        ''' <summary>
        ''' Converts the model when it is a RefrigerationModel and returns Nothing otherwise,
        ''' including when Model is Nothing. Model is never reassigned despite being ByRef.
        ''' </summary>
        Public Function RefrigerationModel(ByRef Model As AUtilityModel) As RefrigerationModel
            If Not TypeOf Model Is RefrigerationModel Then
                Return Nothing
            Else
                Return CType(Model, RefrigerationModel)
            End If
        End Function
        ''' <summary>
        ''' Works as a checked cast: a controller of another type, or Nothing, gives Nothing instead
        ''' of an exception.
        ''' </summary>
        Public Shared Function Parse(Controller As IController) As RefrigerationController
            If TypeOf Controller Is RefrigerationController Then
                Return CType(Controller, RefrigerationController)
            Else
                Return Nothing
            End If
        End Function
        ''' <summary>
        ''' Value picks one of two localized resource strings, so the displayed text follows the
        ''' current language.
        ''' </summary>
        Private Function TrueFalseToYesNo(ByVal Value As Boolean) As String
            If Value Then
                Return GetString(982)
            Else
                Return GetString(983)
            End If
        End Function

        Public Overrides Function GenerateHeatExchangers(ByVal IsProposed As Boolean) As ExchangerList

            ' A new list is built on each call, so baseline and proposed results never share
            ' exchangers.
            Dim Exchangers As New ExchangerList
            Dim ModeltoProcess As RefrigerationModel = Nothing
            If IsProposed Then
                ' CType turns a Nothing model into Nothing and throws if the stored model is not a
                ' RefrigerationModel.
                ModeltoProcess = CType(mobjModelProposed, RefrigerationModel)
            Else
                ModeltoProcess = CType(mobjModelBase, RefrigerationModel)
            End If


            'GenerateHeatExchanger From Compressor
            GenerateCompressorHeatExchangers(ModeltoProcess, Exchangers, IsProposed)

            'GenerateHeatExchangers from Desuperheater equipments
            GenerateDesuperheaterExchangers(ModeltoProcess, Exchangers, IsProposed)

            'GenerateHeatExchangers from Subcooler equipments
            GenerateSubcoolerExchangers(ModeltoProcess, Exchangers, IsProposed)

            'GenerateHeatExchangers from Oilcooler equipments
            GenerateOilCoolerExchangers(ModeltoProcess, Exchangers, IsProposed)

            'GenerateHeatExchangers from Supercharger equipments
            GenerateSuperchargerExchangers(ModeltoProcess, Exchangers, IsProposed)

            ' The returned list holds whatever the five generator calls, made in the order above
            ' with the same list and flag, placed in it.
            Return Exchangers

        End Function

        Public Sub GenerateSuperchargerExchangers(ByVal Model As RefrigerationModel, ByVal Exchangers As ExchangerList, ByVal IsProposed As Boolean)
            ' The value -1 means not found. It is reassigned from IndexOf for each name before
            ' being tested.
            Dim index As Integer = -1
            Dim oCompressor As Supercharger = Nothing

            Dim eExchanger As structExchanger
            Dim oStream As HeatRecoveryStream = Nothing
            Dim oExch As AHRExchanger = Nothing
            ' These zero defaults are replaced before every use, because a record is only built
            ' after all three values are reassigned.
            Dim oHeatload As HeatLoad = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Dim NewT1 As New Temperature(0, GalviNor.Units.Temperature.Unit.Celsius)
            Dim NewT2 As New Temperature(0, GalviNor.Units.Temperature.Unit.Celsius)
            ' Names come from the room for the supercharger type. The position from Model.IndexOf
            ' is then used to index Model.Room.Equipments, so both must use the same ordering.
            For Each EqName In Model.Room.GetEquipmentNames(BaseFramework.BaseEquipmentType.SuperCharger)
                index = Model.IndexOf(EqName)
                ' Names that IndexOf cannot find (-1) are skipped silently.
                If index > -1 Then
                    ' CType throws if the item at that position is not a Supercharger.
                    oCompressor = CType(Model.Room.Equipments.Item(index), Supercharger)

                    If oCompressor IsNot Nothing Then

                        ' Resetting on every pass keeps the previous supercharger's stream
                        ' exchanger from being attached to this one.
                        oExch = Nothing
                        ' The stream is looked up by the supercharger's StreamName on the baseline
                        ' or proposed side matching IsProposed. A missing stream leaves oExch
                        ' Nothing but still lets a record be built.
                        oStream = _MainController.GetHeatRecoveryStream(oCompressor.StreamName, IsProposed)
                        If oStream IsNot Nothing Then
                            If (oStream.Exchangers.Contains(oCompressor.Name)) Then
                                oExch = oStream.Exchangers.Find(oCompressor.Name).Value
                            End If
                        End If

                        ' The condition uses And rather than AndAlso, so both sides are always
                        ' evaluated. Heat recovery must be above 0 kW and all three values must
                        ' pass AreValidNumbers. For example, 12 kW, T2_HP of 85 °C and a liquid
                        ' temperature of 30 °C give a 12 kW exchanger from 85 °C to 30 °C, while 0
                        ' kW adds nothing.
                        If oCompressor.HeatRecovery.Value(HeatLoad.Unit.KiloWatt) > 0 And
                            UtilModule.AreValidNumbers(oCompressor.HeatRecovery.Value(HeatLoad.Unit.KiloWatt), oCompressor.T2_HP.Value(GalviNor.Units.Temperature.Unit.Celsius), oCompressor.TliqAfterSupercharger) Then

                            oHeatload = New HeatLoad(oCompressor.HeatRecovery.Value(HeatLoad.Unit.KiloWatt), HeatLoad.Unit.KiloWatt)
                            ' The inlet temperature is a new Temperature built from the
                            ' high-pressure discharge temperature T2_HP. The outlet temperature is
                            ' built from the plain Celsius number TliqAfterSupercharger.
                            NewT1 = New Temperature(oCompressor.T2_HP)
                            NewT2 = New Temperature(oCompressor.TliqAfterSupercharger, GalviNor.Units.Temperature.Unit.Celsius) 'Liquid line temperature

                            ' The record is typed as a UtilityWasteHeat stream, takes its label
                            ' from a resource string, and carries the supercharger's name as its
                            ' last argument.
                            eExchanger = New structExchanger(GetString(STR_RE_COMPRESSED_REFRIGERANT), oHeatload, NewT1, NewT2, oCompressor.StreamName, HeatExchange.Stream.StreamType.enumStreamType.UtilityWasteHeat, IsProposed, oCompressor.Name)
                            ' ExchangerName is set to EqName, the same name used above to find the
                            ' equipment and its index.
                            eExchanger.ExchangerName = EqName
                            ' IsExtractedExchanger is set to True on every supercharger record,
                            ' and IsProposed is set again to match the flag given to the
                            ' constructor.
                            eExchanger.IsExtractedExchanger = True
                            eExchanger.IsProposed = IsProposed
                            Exchangers.Add(eExchanger)
                            ' ExchangerId is set only when the stream already holds an exchanger
                            ' named after this supercharger. It then takes that exchanger's GUID.
                            If oExch IsNot Nothing Then
                                eExchanger.ExchangerId = oExch.GUID
                            End If
                        End If
                    End If
                End If
            Next
        End Sub

    End Class
End Namespace
