' Serves as the abstract base for the application's main controller and implements IController. It
' declares, as MustOverride members, everything a concrete main controller must supply: forms,
' module controllers, project and stream operations, the error log, reports and default units. It
' also supplies some concrete code. Shared helpers turn a path into a file name and map an
' equipment type and image size to an embedded image, an image key or an image path. Another
' shared helper guards opening WPF screens. Project-level events have helper raisers because VB
' lets only the declaring class raise an event. The copy helpers raise the copy event, then its
' Done event, under a wait cursor.
#Region "Imports"

Imports System.Xml.Serialization

Imports System.Drawing
Imports System.Windows.Forms
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Util.Collections
Imports TD.SandDock
Imports GalviNor.Util.Form
Imports System.ComponentModel
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.ThermalEquipment
Imports GalviNor.Integration.Framework.HeatExchange.PinchI
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.GeneralInfo
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Integration.Framework.HeatExchange.PinchII
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Units
Imports GalviNor.Util
#End Region

Namespace BaseFramework

    ''' <summary>
    ''' Abstract main controller, an IController like the module controllers under it. Derived
    ''' classes supply the main form, docking manager, module controllers, unit defaults and every
    ''' operation declared MustOverride. This class
    ''' supplies the project-level events and the shared type-to-image lookups, which need no
    ''' instance.
    ''' </summary>
    Public MustInherit Class BaseMainController
        Implements IController
        ''' <summary>
        ''' Does nothing itself. It is Protected on a MustInherit class, so it runs only as the base
        ''' step of a derived controller's constructor.
        ''' </summary>
        Protected Sub New()
        End Sub
#Region "Members"
        ''' <summary>
        ''' XmlIgnore keeps XmlSerializer from reading or writing this member when the concrete
        ''' controller is serialized. The other XmlIgnore marks in this region work the same way for
        ''' their own members.
        ''' </summary>
        <XmlIgnore()>
        Public MustOverride ReadOnly Property MainForm As System.Windows.Forms.Form
        ''' <summary>
        ''' Read-only and abstract. The tabbed-document members further down, such as
        ''' CloseTabbedDocument and IsTabbedDocumentVisible, address documents by name rather than
        ''' through this manager.
        ''' </summary>
        Public MustOverride ReadOnly Property DockingManager As SandDockManager

        <XmlIgnore()>
        Public MustOverride ReadOnly Property HelpProvider As System.Windows.Forms.HelpProvider
        ''' <summary>
        ''' Marked XmlIgnore, unlike the module controllers declared after it.
        ''' </summary>
        <XmlIgnore()>
        Public MustOverride Property ProcessStreamController As ProcessStreamController
        ''' <summary>
        ''' The module controllers from here down to PinchIIController are read/write and carry no
        ''' XmlIgnore. They therefore stay visible to XmlSerializer through the derived class,
        ''' unlike ProcessStreamController above.
        ''' </summary>
        Public MustOverride Property BoilerController As Boiler_Room.BoilerRoomController
        Public MustOverride Property HeatRecoveryController As HeatExchange.HeatRecovery.HeatRecoveryController
        Public MustOverride Property ThermalEquipmentController As ThermalEquipmentController
        Public MustOverride Property RefrigerationController As RefrigerationController
        Public MustOverride Property CompressionController As CompressionController
        Public MustOverride Property ModuleGlobalController As AnalyseGlobaleController
        Public MustOverride Property PinchIIController As PinchIIController

        Public MustOverride Property GeneralInformations As GeneralInformations
        Public MustOverride Property CurrentFormIsPrintable() As Boolean
        Public MustOverride Property ColorTheme As ColorThemeType
        Public MustOverride Property Admin As Boolean
        Public MustOverride Property DebugTrace As Boolean

        ''' <summary>
        ''' RaiseLanguageChanged needs both the previous and the new selection. An implementation
        ''' that changes the language must therefore read this value before overwriting it.
        ''' </summary>
        <XmlIgnore()>
        Public MustOverride Property Language() As LanguageResources.LanguageSelection
#End Region
#Region "Methods"

        ''' <param name="Path">ex.: C:\My documents\My Project 1</param>
        ''' <returns>My Project 1</returns>
        Public Shared Function ExtractFileName(ByVal Path As String) As String
            ' Input that IsNullOrEmptyString rejects returns resource string 700 in
            ' LanguageSelection 0, not the input. A path with no separator gets the same string
            ' below, so callers cannot tell these two cases apart from the result.
            If IsNullOrEmptyString(Path) Then
                Return ResourcesUtil.GetString(700, CType(0, LanguageSelection))
            End If

            ' -1 means no separator has been seen yet. Any real index is 0 or more.
            Dim SlashIndex As Integer = -1
            ' Scans backwards from the last character, so the first separator hit is the last one
            ' in the path. Both '\' and '/' count, so mixed separators work. Example:
            ' "D:/data/plant.xml" stops at index 7.
            For i As Integer = Path.Length - 1 To 0 Step -1
                If Path(i) = "\" Or Path(i) = "/" Then
                    SlashIndex = i
                    Exit For
                End If
            Next
            ' A bare name such as "plant.xml" contains no separator. It returns the resource
            ' string, not the name itself.
            If SlashIndex = -1 Then
                Return ResourcesUtil.GetString(700, CType(0, LanguageSelection))
            End If
            ' Removes everything up to and including the separator. Remove(0, 8) on
            ' "D:/data/plant.xml" leaves "plant.xml", so any extension is kept. Path is ByVal, so
            ' the caller's variable is unchanged.
            Path = Path.Remove(0, SlashIndex + 1)

            Return Path
        End Function

        ''' <summary>
        ''' Handlers get a flag saying whether heat recovery data is included in the copy. Both
        ''' protected raisers in this class pass True.
        ''' </summary>
        Public Delegate Sub CopyBaseToProposedEventHandler(ByVal CopyHeatRecovery As Boolean)
        Public Event CopyBaseToProposed As CopyBaseToProposedEventHandler

        Public Delegate Sub CopyProposedToBaseEventHandler(ByVal CopyHeatRecovery As Boolean)
        Public Event CopyProposedToBase As CopyProposedToBaseEventHandler

        ''' <summary>
        ''' Raised only after every CopyBaseToProposed handler has returned, because RaiseEvent
        ''' calls handlers one after another on the same thread. Listeners that need the copy
        ''' finished should subscribe here.
        ''' </summary>
        Public Delegate Sub CopyBaseToProposedDoneEventHandler()
        Public Event CopyBaseToProposedDone As CopyBaseToProposedDoneEventHandler

        Public Delegate Sub CopyProposedToBaseDoneEventHandler()
        Public Event CopyProposedToBaseDone As CopyProposedToBaseDoneEventHandler

        ''' <summary>
        ''' Protected because VB lets only the declaring class raise an event. Derived controllers
        ''' call this to fire the copy event and then its Done event, in that order. The wait cursor
        ''' is set first and put back to Default last, on the calling thread.
        ''' </summary>
        Protected Sub RaiseCopyBaseToProposedEvent()
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            RaiseEvent CopyBaseToProposed(True)
            RaiseEvent CopyBaseToProposedDone()
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Sub

        ''' <summary>
        ''' Mirror of RaiseCopyBaseToProposedEvent for the proposed-to-base direction. It uses the
        ''' same cursor handling, the same True flag and the same copy-then-Done order.
        ''' </summary>
        Protected Sub RaiseCopyProposedToBaseEvent()
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            RaiseEvent CopyProposedToBase(True)
            RaiseEvent CopyProposedToBaseDone()
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Sub

        ''' <summary>Deserialization is done, object is ready to use.</summary>
        Public Event Deserialized(ByVal sender As Object, ByVal e As EventArgs)
        ''' <summary>Deserialization is done, object is ready to use.</summary>
        Protected Overridable Sub OnDeserialized()
            ' RaiseEvent does nothing when there are no subscribers, so no null check is needed
            ' here.
            RaiseEvent Deserialized(Me, EventArgs.Empty)
        End Sub
        Public Event Deserializing(ByVal sender As Object, ByVal e As EventArgs)
        ''' <summary>
        ''' Counterpart of OnDeserialized, raised while loading is still under way. Listeners must
        ''' not assume the ready state that Deserialized signals. Both are Overridable, so a derived
        ''' class can run code before or after the listeners by choosing where it calls MyBase.
        ''' </summary>
        Protected Overridable Sub OnDeserializing()
            RaiseEvent Deserializing(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Raised when user change General Information. Not raised when copying module to propose and opposite.</summary>
        Public Event GeneralInformationChanged()
        ''' <summary>
        ''' Public, unlike the copy and language raisers, so code outside the controller can
        ''' announce an edit. The event carries no arguments, so listeners read GeneralInformations
        ''' themselves.
        ''' </summary>
        Public Sub RaiseGeneralInformationChanged()
            RaiseEvent GeneralInformationChanged()
        End Sub

        Public Event SettingOptionsChanged()
        ''' <summary>
        ''' Also public and argument-free. Listeners re-read whatever settings they depend on.
        ''' </summary>
        Public Sub RaiseSettingOptionsChanged()
            RaiseEvent SettingOptionsChanged()
        End Sub

        Public Event MenuEquipmentClick(ByVal ModuleName As String, ByVal EquipmentTypeName As String)

        ''' <summary>
        ''' NodeName, NodeTag and OpenBeside are passed to listeners exactly as given to
        ''' RaiseNodeMouseClick.
        ''' </summary>
        Public Event NodeMouseClick(ByVal NodeName As String, ByVal NodeTag As String, ByVal OpenBeside As Boolean)
        ''' <summary>
        ''' OpenBeside is Optional and defaults to False, so callers that omit it raise the event
        ''' with False.
        ''' </summary>
        Public Sub RaiseNodeMouseClick(ByVal NodeName As String, ByVal NodeTag As String, Optional ByVal OpenBeside As Boolean = False)
            RaiseEvent NodeMouseClick(NodeName, NodeTag, OpenBeside)
        End Sub

        Public Event LanguageChanged(ByVal PreviousLanguage As LanguageSelection, ByVal NewLanguage As LanguageSelection)
        ''' <summary>
        ''' Protected, so only derived controllers can announce a language switch. Listeners receive
        ''' both selections and can compare the old one with the new one.
        ''' </summary>
        Protected Sub RaiseLanguageChanged(ByVal PreviousLanguage As LanguageSelection, ByVal NewLanguage As LanguageSelection)
            RaiseEvent LanguageChanged(PreviousLanguage, NewLanguage)
        End Sub

        Public Event UpdateDisabledEquipments()
        ''' <summary>
        ''' Protected raiser with no arguments. Listeners must find out for themselves which
        ''' equipment is now disabled.
        ''' </summary>
        Protected Sub RaiseUpdateDisabledEquipments()
            RaiseEvent UpdateDisabledEquipments()

        End Sub

        ''' <summary>
        ''' Selects an embedded image by size first, then by type. Several types share one picture:
        ''' at 16x16, BOILERROOM, BOILER and WATERHEATER all return Boiler_16x16px. A type not
        ''' listed for the requested size ends with a new blank 16-by-16 Bitmap, even when a larger
        ''' size was asked for.
        ''' </summary>
        Public Shared Function EquipmentTypetoImage(ByVal EquipmentType As BaseEquipmentType, ByVal ImageSize As enumImageSize) As Image
            Select Case ImageSize
                ' This branch has no Case Else. An unmatched type leaves both Select blocks and
                ' reaches the final Return at the end of the method.
                Case enumImageSize._16x16pixel
                    Select Case EquipmentType
                        Case BaseEquipmentType.BOILERROOM : Return My.Resources.ImagesEquipment.Boiler_16x16px
                        Case BaseEquipmentType.BOILER : Return My.Resources.ImagesEquipment.Boiler_16x16px
                        Case BaseEquipmentType.BLOWDOWN : Return My.Resources.ImagesEquipment.Blowdown_16x16px
                        Case BaseEquipmentType.FLASHCONDENSER : Return My.Resources.ImagesEquipment.Flash_Recovery_16x16px_png
                        Case BaseEquipmentType.DEAERATOR : Return My.Resources.ImagesEquipment.Deaerator_16x16px
                        Case BaseEquipmentType.ECONOMIZER : Return My.Resources.ImagesEquipment.Economizer_16x16px
                        Case BaseEquipmentType.FURNACEECONOMIZER : Return My.Resources.ImagesEquipment.Economizer_16x16px
                        Case BaseEquipmentType.FEEDWATER : Return My.Resources.ImagesEquipment.Feedwater_16x16
                        Case BaseEquipmentType.WATERHEATER : Return My.Resources.ImagesEquipment.Boiler_16x16px
                        Case BaseEquipmentType.REFRIGERATIONROOM : Return My.Resources.ImagesEquipment.Compressor_Refri_16x16px
                        Case BaseEquipmentType.COMPRESSORREFRIGERATION : Return My.Resources.ImagesEquipment.Compressor_Refri_16x16px
                        Case BaseEquipmentType.DESUPERHEATER : Return My.Resources.ImagesEquipment.Desuperheater_16x16px
                        Case BaseEquipmentType.OILCOOLERREFRIGERATION : Return My.Resources.ImagesEquipment.Oilcooler_16x16px
                        Case BaseEquipmentType.SUBCOOLER : Return My.Resources.ImagesEquipment.Subcooler_16x16px
                        Case BaseEquipmentType.SUPERCHARGER : Return My.Resources.ImagesEquipment.Supercharger_16x16px
                        Case BaseEquipmentType.COMPRESSEDAIRROOM : Return My.Resources.ImagesEquipment.Compressor_Air_16x16px
                        Case BaseEquipmentType.COMPRESSORCOMPRESSEDAIR : Return My.Resources.ImagesEquipment.Compressor_Air_16x16px
                        Case BaseEquipmentType.COOLINGSYSTEM : Return My.Resources.ImagesEquipment.CoolingSystem_16x16px
                        Case BaseEquipmentType.THERMAL_EQUIPMENT : Return My.Resources.ImagesEquipment.Four_16x16
                        Case BaseEquipmentType.DIRECTDRYER : Return My.Resources.ImagesEquipment.Four_16x16
                        Case BaseEquipmentType.INDIRECTDRYER : Return My.Resources.ImagesEquipment.Four_16x16
                        Case BaseEquipmentType.DIRECTFURNANCE : Return My.Resources.ImagesEquipment.Four_16x16
                        Case BaseEquipmentType.INDIRECTFURNACE : Return My.Resources.ImagesEquipment.Four_16x16
                        Case BaseEquipmentType.STREAM : Return My.Resources.ImagesEquipment.Heat_Recovery_16x16
                        Case BaseEquipmentType.HEATRECOVERY : Return My.Resources.ImagesEquipment.Heat_Recovery_16x16
                        Case BaseEquipmentType.HEAT_RECOVERY_STREAM : Return My.Resources.ImagesEquipment.Heat_Recovery_16x16
                        Case BaseEquipmentType.ANALYSEDATA : Return My.Resources.ImagesEquipment.Diagnostic_16x16px
                        Case BaseEquipmentType.ANALYSIS : Return My.Resources.ImagesEquipment.Diagnostic_16x16px
                        Case BaseEquipmentType.CURVES : Return My.Resources.ImagesEquipment.Report_16x16px
                        Case BaseEquipmentType.ANALYSISSTREAMS : Return My.Resources.ImagesEquipment.Analysis_16x16px
                        Case BaseEquipmentType.RESULTS_SUMMARY : Return My.Resources.ImagesEquipment.Report_16x16px
                        Case BaseEquipmentType.PLANTINFORMATION : Return My.Resources.ImagesEquipment.GeneralInformation_16x16px
                        Case BaseEquipmentType.IHRTOOL : Return My.Resources.ImagesIcone.IconeGenerale_16x16
                        Case BaseEquipmentType.FOLDER_CLOSED : Return My.Resources.ImagesIcone.Tree_Folder_Closed
                        Case BaseEquipmentType.FOLDER_OPEN : Return My.Resources.ImagesIcone.Tree_Folder_Open
                    End Select
                ' The 24x24 set covers only a few module-level types and returns 22x22 pictures.
                ' Every other type gets a 16-by-16 bitmap here.
                Case enumImageSize._24x24pixel
                    Select Case EquipmentType
                        ' Only BOILER matches at this size. BOILERROOM, which is listed at 16x16
                        ' and 32x32, falls to Case Else here.
                        Case BaseEquipmentType.BOILER : Return My.Resources.ImagesEquipment.Boiler_22x22px
                        Case BaseEquipmentType.REFRIGERATION : Return My.Resources.ImagesEquipment.Compressor_Refri_22x22px
                        Case BaseEquipmentType.COMPRESSEDAIR : Return My.Resources.ImagesEquipment.Compressor_Air_22x22px
                        Case BaseEquipmentType.ANALYSEGLOBALE : Return My.Resources.ImagesEquipment.ProcessHeating_22x22px
                        Case BaseEquipmentType.PLANTINFORMATION : Return My.Resources.ImagesEquipment.GeneralInformation_22x22px
                        Case Else : Return New Bitmap(16, 16)
                    End Select
                ' WATERHEATER is not listed in this branch. At 32x32 it gets the fallback bitmap,
                ' while at 16x16 it gets the boiler image.
                Case enumImageSize._32x32pixel
                    Select Case EquipmentType
                        Case BaseEquipmentType.BOILERROOM : Return My.Resources.ImagesEquipment.Boiler_32x32px
                        Case BaseEquipmentType.BOILER : Return My.Resources.ImagesEquipment.Boiler_32x32px
                        Case BaseEquipmentType.BLOWDOWN : Return My.Resources.ImagesEquipment.Blowdown_32x32px
                        Case BaseEquipmentType.FLASHCONDENSER : Return My.Resources.ImagesEquipment.Flash_Recovery_32x32px_png
                        Case BaseEquipmentType.DEAERATOR : Return My.Resources.ImagesEquipment.Deaerator_32x32px_png
                        Case BaseEquipmentType.ECONOMIZER : Return My.Resources.ImagesEquipment.Economizer_32x32px_png
                        Case BaseEquipmentType.FURNACEECONOMIZER : Return My.Resources.ImagesEquipment.Economizer_32x32px_png
                        Case BaseEquipmentType.FEEDWATER : Return My.Resources.ImagesEquipment.Feedwater_32x32px_png

                        Case BaseEquipmentType.REFRIGERATIONROOM : Return My.Resources.ImagesEquipment.Compressor_Refri_32x32px_png
                        Case BaseEquipmentType.COMPRESSORREFRIGERATION : Return My.Resources.ImagesEquipment.Compressor_Refri_32x32px_png
                        Case BaseEquipmentType.DESUPERHEATER : Return My.Resources.ImagesEquipment.Desuperheater_32x32px_png
                        Case BaseEquipmentType.OILCOOLERREFRIGERATION : Return My.Resources.ImagesEquipment.Oilcooler_32x32px_png
                        Case BaseEquipmentType.SUBCOOLER : Return My.Resources.ImagesEquipment.Subcooler_32x32px_png
                        Case BaseEquipmentType.SUPERCHARGER : Return My.Resources.ImagesEquipment.Supercharger_32x32px_png

                        Case BaseEquipmentType.COMPRESSEDAIRROOM : Return My.Resources.ImagesEquipment.Compressor_Air_32x32px_png
                        Case BaseEquipmentType.COMPRESSORCOMPRESSEDAIR : Return My.Resources.ImagesEquipment.Compressor_Air_32x32px_png
                        Case BaseEquipmentType.COOLINGSYSTEM : Return My.Resources.ImagesEquipment.CoolingSystem_32x32px_png

                        Case BaseEquipmentType.THERMAL_EQUIPMENT : Return My.Resources.ImagesEquipment.Four_32x32
                        Case BaseEquipmentType.DIRECTDRYER : Return My.Resources.ImagesEquipment.Four_32x32
                        Case BaseEquipmentType.INDIRECTDRYER : Return My.Resources.ImagesEquipment.Four_32x32
                        Case BaseEquipmentType.DIRECTFURNANCE : Return My.Resources.ImagesEquipment.Four_32x32
                        Case BaseEquipmentType.INDIRECTFURNACE : Return My.Resources.ImagesEquipment.Four_32x32

                        Case BaseEquipmentType.STREAM : Return My.Resources.ImagesEquipment.heatrecovery_32x32px_png
                        Case BaseEquipmentType.HEATRECOVERY : Return My.Resources.ImagesEquipment.heatrecovery_32x32px_png
                        Case BaseEquipmentType.HEAT_RECOVERY_STREAM : Return My.Resources.ImagesEquipment.heatrecovery_32x32px_png

                        Case BaseEquipmentType.ANALYSEDATA : Return My.Resources.ImagesEquipment.diagnostic_32x32px
                        Case BaseEquipmentType.ANALYSIS : Return My.Resources.ImagesEquipment.diagnostic_32x32px
                        Case BaseEquipmentType.CURVES : Return My.Resources.ImagesEquipment.Report_32x32px
                        Case BaseEquipmentType.ANALYSISSTREAMS : Return My.Resources.ImagesEquipment.Analysis_32x32px
                        Case BaseEquipmentType.RESULTS_SUMMARY : Return My.Resources.ImagesEquipment.Report_32x32px
                        Case BaseEquipmentType.PLANTINFORMATION : Return My.Resources.ImagesEquipment.GeneralInformation_32x32px
                        ' The import and energy entries exist only at 32x32. IMPORT_STREAMS reuses
                        ' the feedwater picture.
                        Case BaseEquipmentType.IMPORT_HEAT_EXCHANGERS : Return My.Resources.ImagesEquipment.excel_icon_32x32px
                        Case BaseEquipmentType.IMPORT_STREAMS : Return My.Resources.ImagesEquipment.Feedwater_32x32px_png
                        Case BaseEquipmentType.ENERGY_DATA : Return My.Resources.ImagesIcone.fuel_32x32px
                    End Select

                ' No pictures exist at 48x48 or 64x64. Every type gets a 16-by-16 bitmap for these
                ' sizes.
                Case enumImageSize._48x48pixel
                    Select Case EquipmentType
                        Case Else : Return New Bitmap(16, 16)
                    End Select
                Case enumImageSize._64x64pixel
                    Select Case EquipmentType
                        Case Else : Return New Bitmap(16, 16)
                    End Select

            End Select
            ' Reached by unmatched types at 16x16 and 32x32, and by any ImageSize value that no
            ' Case names.
            Return New Bitmap(16, 16)
        End Function

        ''' <summary>
        ''' Returns a string key rather than an image for a type and size pair. Keys do not always
        ''' agree with EquipmentTypetoImage. At 16x16, ANALYSEDATA keys to
        ''' ProcessHeating_16x16px.png, while the image method returns Diagnostic_16x16px.
        ''' </summary>
        Public Shared Function EquipmentTypetoImageKey(ByVal EquipmentType As BaseEquipmentType, ByVal ImageSize As enumImageSize) As String
            ' Returned for every pair that has no key, so callers should check for this result
            ' before using the key.
            Const ICON_NOT_FOUND As String = ""
            Select Case ImageSize
                ' The 16x16 keys use plain equipment types. The COLLECTION_ types have no 16x16
                ' key and return ICON_NOT_FOUND.
                Case enumImageSize._16x16pixel
                    Select Case EquipmentType
                        Case BaseEquipmentType.BOILER : Return "Boiler_16x16px.png"
                        Case BaseEquipmentType.DEAERATOR : Return "Deaerator_16x16px.png"
                        Case BaseEquipmentType.ECONOMIZER : Return "Economizer_16x16px.png"
                        Case BaseEquipmentType.FURNACEECONOMIZER : Return "Economizer_16x16px.png"
                        Case BaseEquipmentType.FLASHCONDENSER : Return "Flash_Recovery_16x16px.png"
                        Case BaseEquipmentType.COMBUSTIONAIR : Return "question_mark_16x16px.png"
                        Case BaseEquipmentType.BLOWDOWN : Return "Blowdown_16x16px.png"
                        Case BaseEquipmentType.FEEDWATER : Return "Feedwater_16x16px.png"
                        Case BaseEquipmentType.WATERHEATER : Return "Boiler_16x16px.png"

                        Case BaseEquipmentType.COMPRESSORREFRIGERATION : Return "Compressor_Refri_16x16px.png"
                        Case BaseEquipmentType.DESUPERHEATER : Return "Desuperheater_16x16px.png"
                        Case BaseEquipmentType.OILCOOLERREFRIGERATION : Return "Oilcooler_16x16px.png"
                        Case BaseEquipmentType.SUBCOOLER : Return "Subcooler_16x16px.png"
                        Case BaseEquipmentType.SUPERCHARGER : Return "Supercharger_16x16px.png"

                        Case BaseEquipmentType.COMPRESSORCOMPRESSEDAIR : Return "Compressor_Air_16x16px.png"
                        Case BaseEquipmentType.INTERCOOLER : Return "CoolingSystem_16x16px.png"
                        Case BaseEquipmentType.AFTERCOOLER : Return "CoolingSystem_16x16px.png"
                        Case BaseEquipmentType.OILCOOLERCOMPRESSEDAIR : Return "CoolingSystem_16x16px.png"
                        Case BaseEquipmentType.COOLINGSYSTEM : Return "CoolingSystem_16x16px.png"
                        Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER : Return "CoolingSystem_16x16px.png"

                        Case BaseEquipmentType.THERMAL_EQUIPMENT : Return "Four_16x16.png"
                        Case BaseEquipmentType.DIRECTDRYER : Return "Four_16x16.png"
                        Case BaseEquipmentType.INDIRECTDRYER : Return "Four_16x16.png"
                        Case BaseEquipmentType.DIRECTFURNANCE : Return "Four_16x16.png"
                        Case BaseEquipmentType.INDIRECTFURNACE : Return "Four_16x16.png"

                        Case BaseEquipmentType.STREAM : Return "HeatRecovery_16x16px.png"

                        Case BaseEquipmentType.PLANTINFORMATION : Return "GeneralInformation_16x16px.png"

                        Case BaseEquipmentType.ANALYSEGLOBALE : Return "ProcessHeating_16x16px.png"

                        Case BaseEquipmentType.ANALYSEDATA : Return "ProcessHeating_16x16px.png"
                        Case BaseEquipmentType.ANALYSISOPTIONS : Return "Analysis2_16x16px.png"
                        Case BaseEquipmentType.ANALYSISSTREAMS : Return "data_16x16px.png"
                        Case BaseEquipmentType.ANALYSIS : Return "diagnostic_16x16px.png"
                        Case BaseEquipmentType.CURVES : Return "curves_16x16px.png"

                        ' ROOM and EQUIPMENT get generic folder and document keys at every size
                        ' that has keys. The COLLECTION_ types between them are keyed only at
                        ' 32x32 and 64x64.
                        Case BaseEquipmentType.ROOM : Return "folder_closed_16x16px.png"
                        Case BaseEquipmentType.EQUIPMENT : Return "Document_16x16px.png"

                        Case BaseEquipmentType.RESULTS_SUMMARY : Return "Report_16x16.png"


                        ' These two keys have no .png suffix, unlike the other keys in this
                        ' method.
                        Case BaseEquipmentType.FOLDER_CLOSED : Return "tree_folder_closed"
                        Case BaseEquipmentType.FOLDER_OPEN : Return "tree_folder_open"
                        Case Else : Return ICON_NOT_FOUND
                    End Select
                ' At 32x32 the collection types are keyed instead. For example,
                ' EquipmentTypetoImageKey(COLLECTION_BOILER, _32x32pixel) gives
                ' "boiler_32x32px.png", while plain BOILER at this size hits Case Else and returns
                ' ICON_NOT_FOUND. A few plain types, such as STREAM and THERMAL_EQUIPMENT, still
                ' have keys here.
                Case enumImageSize._32x32pixel
                    Select Case EquipmentType
                        Case BaseEquipmentType.COLLECTION_BOILER : Return "boiler_32x32px.png"
                        Case BaseEquipmentType.COLLECTION_DEAERATOR : Return "deaerator_32x32px.png"
                        Case BaseEquipmentType.COLLECTION_ECONOMIZER : Return "condensing_economizer_32x32px.png"
                        Case BaseEquipmentType.COLLECTION_FLASHCONDENSER : Return "flash_condenser_32x32px.png"
                        Case BaseEquipmentType.COLLECTION_COMBUSTIONAIR : Return "question_mark_32x32px.png"
                        Case BaseEquipmentType.COLLECTION_BLOWDOWN : Return "blowdown_32x32px.png"
                        Case BaseEquipmentType.COLLECTION_FEEDWATER : Return "feedwater_32x32px.png"

                        Case BaseEquipmentType.COLLECTION_COMPRESSORREFRIGERATION : Return "compressor_refri_32x32px.png"
                        Case BaseEquipmentType.COLLECTION_DESUPERHEATER : Return "desuperheater_32x32px.png"
                        Case BaseEquipmentType.COLLECTION_OILCOOLERREFRIGERATION : Return "oilcooler_32x32px.png"
                        Case BaseEquipmentType.COLLECTION_SUBCOOLER : Return "subcooler_32x32px.png"
                        Case BaseEquipmentType.COLLECTION_SUPERCHARGER : Return "supercharger_32x32px.png"

                        Case BaseEquipmentType.COLLECTION_COMPRESSORCOMPRESSEDAIR : Return "compressor_air_32x32px.png"
                        Case BaseEquipmentType.COLLECTION_INTERCOOLER : Return "cooler_32x32px.png"
                        Case BaseEquipmentType.COLLECTION_AFTERCOOLER : Return "cooler_32x32px.png"
                        Case BaseEquipmentType.COLLECTION_OILCOOLERCOMPRESSEDAIR : Return "cooler_32x32px.png"
                        Case BaseEquipmentType.COLLECTION_COOLINGSYSTEM : Return "cooler_32x32px.png"
                        Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER : Return "cooler_32x32px.png"

                        Case BaseEquipmentType.THERMAL_EQUIPMENT : Return "Four_32x32.png"
                        Case BaseEquipmentType.DIRECTDRYER : Return "Four_32x32.png"
                        Case BaseEquipmentType.INDIRECTDRYER : Return "Four_32x32.png"
                        Case BaseEquipmentType.DIRECTFURNANCE : Return "Four_32x32.png"
                        Case BaseEquipmentType.INDIRECTFURNACE : Return "Four_32x32.png"

                        Case BaseEquipmentType.STREAM : Return "stream_32x32px.png"

                        Case BaseEquipmentType.PLANTINFORMATION : Return "GeneralInformation_32x32px.png"

                        Case BaseEquipmentType.ANALYSEGLOBALE : Return "Analysis2_32x32px.png"

                        Case BaseEquipmentType.ANALYSEDATA : Return "diagnostic_32x32px.png"
                        Case BaseEquipmentType.ANALYSISOPTIONS : Return "Analysis2_32x32px.png"
                        Case BaseEquipmentType.ANALYSISSTREAMS : Return "data_32x32px.png"
                        Case BaseEquipmentType.ANALYSIS : Return "diagnostic_32x32px.png"
                        Case BaseEquipmentType.CURVES : Return "Analysis2_32x32px.png"

                        Case BaseEquipmentType.ROOM : Return "folder_closed_32x32px.png"
                        Case BaseEquipmentType.EQUIPMENT : Return "Document_32x32px.png"

                        Case BaseEquipmentType.RESULTS_SUMMARY : Return "Analysis2_32x32px.png"
                        Case Else : Return ICON_NOT_FOUND
                    End Select

                ' No type has a 48x48 key.
                Case enumImageSize._48x48pixel
                    Return ICON_NOT_FOUND
                ' Same list of types as the 32x32 branch, but with 64x64 file names.
                Case enumImageSize._64x64pixel
                    Select Case EquipmentType
                        Case BaseEquipmentType.COLLECTION_BOILER : Return "boiler_64x64px.png"
                        Case BaseEquipmentType.COLLECTION_DEAERATOR : Return "deaerator_64x64px.png"
                        Case BaseEquipmentType.COLLECTION_ECONOMIZER : Return "condensing_economizer_64x64px.png"
                        Case BaseEquipmentType.COLLECTION_FLASHCONDENSER : Return "flash_condenser_64x64px.png"
                        Case BaseEquipmentType.COLLECTION_COMBUSTIONAIR : Return "question_mark_64x64px.png"
                        Case BaseEquipmentType.COLLECTION_BLOWDOWN : Return "blowdown_64x64px.png"
                        Case BaseEquipmentType.COLLECTION_FEEDWATER : Return "feedwater_64x64px.png"

                        Case BaseEquipmentType.COLLECTION_COMPRESSORREFRIGERATION : Return "compressor_refri_64x64px.png"
                        Case BaseEquipmentType.COLLECTION_DESUPERHEATER : Return "desuperheater_64x64px.png"
                        Case BaseEquipmentType.COLLECTION_OILCOOLERREFRIGERATION : Return "oilcooler_64x64px.png"
                        Case BaseEquipmentType.COLLECTION_SUBCOOLER : Return "subcooler_64x64px.png"
                        Case BaseEquipmentType.COLLECTION_SUPERCHARGER : Return "supercharger_64x64px.png"

                        Case BaseEquipmentType.COLLECTION_COMPRESSORCOMPRESSEDAIR : Return "compressor_air_64x64px.png"
                        Case BaseEquipmentType.COLLECTION_INTERCOOLER : Return "cooler_64x64px.png"
                        Case BaseEquipmentType.COLLECTION_AFTERCOOLER : Return "cooler_64x64px.png"
                        Case BaseEquipmentType.COLLECTION_OILCOOLERCOMPRESSEDAIR : Return "cooler_64x64px.png"
                        Case BaseEquipmentType.COLLECTION_COOLINGSYSTEM : Return "cooler_64x64px.png"
                        Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER : Return "cooler_64x64px.png"

                        Case BaseEquipmentType.THERMAL_EQUIPMENT : Return "Four_64x64.png"
                        Case BaseEquipmentType.DIRECTDRYER : Return "Four_64x64.png"
                        Case BaseEquipmentType.INDIRECTDRYER : Return "Four_64x64.png"
                        Case BaseEquipmentType.DIRECTFURNANCE : Return "Four_64x64.png"
                        Case BaseEquipmentType.INDIRECTFURNACE : Return "Four_64x64.png"

                        Case BaseEquipmentType.STREAM : Return "stream_64x64px.png"

                        Case BaseEquipmentType.PLANTINFORMATION : Return "GeneralInformation_64x64px.png"

                        Case BaseEquipmentType.ANALYSEGLOBALE : Return "Analysis2_64x64px.png"

                        Case BaseEquipmentType.ANALYSEDATA : Return "diagnostic_64x64px.png"
                        Case BaseEquipmentType.ANALYSISOPTIONS : Return "Analysis2_64x64px.png"
                        Case BaseEquipmentType.ANALYSISSTREAMS : Return "data_64x64px.png"
                        Case BaseEquipmentType.ANALYSIS : Return "diagnostic_64x64px.png"
                        Case BaseEquipmentType.CURVES : Return "Analysis2_64x64px.png"

                        Case BaseEquipmentType.ROOM : Return "folder_closed_64x64px.png"
                        Case BaseEquipmentType.EQUIPMENT : Return "Document_64x64px.png"

                        Case BaseEquipmentType.RESULTS_SUMMARY : Return "Analysis2_64x64px.png"
                        Case Else : Return ICON_NOT_FOUND
                    End Select
            End Select
            ' Reached only for an ImageSize with no Case of its own, such as _24x24pixel, because
            ' every named size returns inside its own branch.
            Return ICON_NOT_FOUND
        End Function

        Public Shared Function EquipmentTypetoImageSource(ByVal Type As BaseEquipmentType) As String
            Select Case Type
                Case BaseEquipmentType.BOILER : Return "Images/Boiler/Boiler_16x16px.png"
                Case BaseEquipmentType.DEAERATOR : Return "Images/Boiler/Deaerator_16x16px.png"
                Case BaseEquipmentType.FEEDWATER : Return "Images/Boiler/Feedwater_16x16.png"
                Case BaseEquipmentType.BLOWDOWN : Return "Images/Boiler/Blowdown_16x16px.png"
                Case BaseEquipmentType.ECONOMIZER : Return "Images/Boiler/Economizer_16x16px.png"
                Case BaseEquipmentType.FURNACEECONOMIZER : Return "Images/Boiler/Economizer_16x16px.png"
                Case BaseEquipmentType.FLASHCONDENSER : Return "Images/Boiler/Flash_Recovery_16x16px.png"

                Case BaseEquipmentType.COMPRESSORREFRIGERATION : Return "Images/Refrigeration/Compressor_Refri_16x16px.png"
                Case BaseEquipmentType.DESUPERHEATER : Return "Images/Refrigeration/Desuperheater_16x16px.png"
                Case BaseEquipmentType.OILCOOLERREFRIGERATION : Return "Images/Refrigeration/Oilcooler_16x16px.png"
                Case BaseEquipmentType.SUBCOOLER : Return "Images/Refrigeration/Subcooler_16x16px.png"
                Case BaseEquipmentType.SUPERCHARGER : Return "Images/Refrigeration/Supercharger_16x16px.png"

                Case BaseEquipmentType.COMPRESSORCOMPRESSEDAIR : Return "Images/Compression/Compressor_Air_16x16px.png"
                Case BaseEquipmentType.COOLINGSYSTEM : Return "Images/Compression/CoolingSystem_16x16px.png"

                Case BaseEquipmentType.THERMAL_EQUIPMENT : Return "Images/ThermalEquipment\Four_16x16.png"
                Case BaseEquipmentType.DIRECTDRYER : Return "Images/ThermalEquipment\Four_16x16.png"
                Case BaseEquipmentType.INDIRECTDRYER : Return "Images/ThermalEquipment\Four_16x16.png"
                Case BaseEquipmentType.DIRECTFURNANCE : Return "Images/ThermalEquipment\Four_16x16.png"
                Case BaseEquipmentType.INDIRECTFURNACE : Return "Images/ThermalEquipment\Four_16x16.png"
            End Select
            Return ""
        End Function

        ''' <summary>
        ''' Runs a command that opens a WPF screen (Pinch II, a heat-recovery stream form). Without
        ''' WPF (Mono) the screen's types do not load: as with the networks tree, the program goes
        ''' on, here after its "feature not available" message.
        ''' </summary>
        Public Shared Sub ShowWpfScreen(ByVal Show As Action)
            ' The screen's code runs inside the Action. A missing WPF type therefore fails inside
            ' this Try, not when the caller's own method is compiled.
            Try
                Show()
            Catch ex As Exception When TypeOf ex Is TypeLoadException OrElse TypeOf ex Is System.IO.FileNotFoundException
                ' Resource 554 is the message text and 555 the caption. The When filter catches
                ' only TypeLoadException and FileNotFoundException, and control returns normally
                ' to the caller after the box is closed. Any other exception propagates to the
                ' caller.
                MessageBox.Show(ResourcesUtil.GetString(554), ResourcesUtil.GetString(555))
            End Try
        End Sub
#End Region

#Region "IController"

#Region "Public Method"

        ''' <summary>
        ''' This class calls none of the abstract members from here to the end. Their order, side
        ''' effects and error handling are defined entirely by the derived controller.
        ''' </summary>
        Public MustOverride Sub ShowMain()
        Public MustOverride Sub ShowPlantInformation()
        Public MustOverride Sub ShowRefrigeration()
        Public MustOverride Sub ShowCompressedAir()
        Public MustOverride Sub ShowProcessStream()
        Public MustOverride Sub ShowProcessHeaters()
        Public MustOverride Sub ShowBoiler()
        Public MustOverride Sub ShowModuleGlobal()
        Public MustOverride Sub ShowHelpFile()
        ''' <summary>
        ''' TabIndex is Optional, so callers that omit it pass 0.
        ''' </summary>
        Public MustOverride Sub ShowGeneralInformations(Optional ByVal TabIndex As Integer = 0)
        Public MustOverride Sub ShowHeatRecoveryEquipment(ByVal EquipmentName As String)
        Public MustOverride Sub ShowHeatRecoveryStream(ByVal Name As String)
        Public MustOverride Sub ShowOptionsDialog(ByVal sender As Object, ByVal e As System.EventArgs)
        ''' <summary>
        ''' Returns a DialogResult rather than a Boolean, so an implementation can report Cancel as
        ''' well as Yes or No.
        ''' </summary>
        Public MustOverride Function NeedSaving() As System.Windows.Forms.DialogResult
        Public MustOverride Sub SelectNavigationPaneTab(ByVal Tab As enumModuleType)
        Public MustOverride Function ChangeSelectedTab(ByVal TabName As String) As Boolean

        ''' <summary>Add all items in the stack to the current Errors collection</summary>
        ''' <param name="ValidationItems">Stack of class Validation.Item</param>
        Public MustOverride Sub AddErrorLog(ByVal ValidationItems As System.Collections.Generic.Stack(Of ValidationItem))

        ''' <summary> Remove error with same ObjectType.</summary>
        Public MustOverride Sub CleanUpErrorLog(ByVal ObjectType As BaseEquipmentType)

        ''' <summary> Check if error collection contain error from module.</summary>
        Public MustOverride Function IsErrorLogContainErrorFrom(ByVal ModuleType As BaseEquipmentType) As Boolean
        ''' <summary>
        ''' InBase and InProposed both default to True.
        ''' </summary>
        Public MustOverride Sub RemoveItemFromErrorLog(ByVal Name As String, Optional ByVal InBase As Boolean = True, Optional ByVal InProposed As Boolean = True)

        Public MustOverride Sub Serialize()
        Public MustOverride Sub Deserialize()

        ''' <summary>
        ''' IsProposed on this and later members picks the proposed data instead of the base data.
        ''' These are the two sides that the copy events move between.
        ''' </summary>
        Public MustOverride Function GenerateHeatingEquipmentList(ByVal EquipmentName As String, ByVal IsProposed As Boolean) As List(Of String)

        Public MustOverride Function GenerateAvailableHeatingEquipments(ByVal IsProposed As Boolean) As List(Of AHRExchanger)

        Public MustOverride Function CalculateMaxTemperature(ByVal StreamName As String, ByVal EquipmentName As String, ByVal IsProposed As Boolean) As Temperature
        Public MustOverride Function CalculateNTU(ByVal EquipmentName As String) As Temperature

        Public MustOverride Function CalculateFeedWaterFlow(ByVal StreamName As String, ByVal IsProposed As Boolean) As GalviNor.Units.MassFlow
        Public MustOverride Function CalculateFeedWaterMakeupFlow(ByVal StreamName As String, ByVal IsProposed As Boolean) As GalviNor.Units.MassFlow
        Public MustOverride Function CalculateCombustionAirFlow(ByVal StreamName As String, ByVal IsProposed As Boolean) As GalviNor.Units.MassFlow

        ''' <summary>
        ''' Implementations can fire the copy events through RaiseCopyBaseToProposedEvent and
        ''' RaiseCopyProposedToBaseEvent. Those helpers are the only way a derived class can raise
        ''' them.
        ''' </summary>
        Public MustOverride Sub CopyProjectBaseToProposed()
        Public MustOverride Sub CopyProjectProposedToBase()
        ''' <summary>
        ''' Stream-level counterparts of the project copies, addressed by stream name.
        ''' </summary>
        Public MustOverride Sub CopyStreamBaseToProposed(ByVal StreamName As String)
        Public MustOverride Sub CopyStreamProposedToBase(ByVal StreamName As String)

        Public MustOverride Sub RenameStreamExchanger(ByVal OldName As String, ByVal NewName As String, ByVal IsProposed As Boolean)

        ''' <summary>
        ''' Returns an IController, so the result may be this main controller or any module
        ''' controller that implements the same interface.
        ''' </summary>
        Public MustOverride Function FindFocusOwner(ByVal Form As System.Windows.Forms.Form) As IController

        Public MustOverride Function IsValidName(ByVal Name As String, ByVal IsProposed As Boolean) As Boolean
        Public MustOverride Sub FocusFormChanged(ByVal myFrm As System.Windows.Forms.Form)
        ''' <summary>
        ''' Only this overload receives the printable flag directly.
        ''' </summary>
        Public MustOverride Sub FocusFormChanged(ByVal myFrm As System.Windows.Forms.Form, ByVal IsPrintable As Boolean)
        Public MustOverride Function GetUtilityHeatRecoveryNode() As TreeNode

        Public MustOverride Sub NewProject()
        Public MustOverride Sub OpenProject()
        ''' <summary>
        ''' Takes the same BaseEquipmentType enumeration that the image lookup methods above accept.
        ''' </summary>
        Public MustOverride Sub CreateNewEquipment(ByVal EquipmentType As BaseEquipmentType)
        Public MustOverride Sub CreateNewHeatRecoveryStream()

        Public MustOverride Function GetRecentProjectsList() As List(Of String)
        Public MustOverride Sub OpenPreviousFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Public MustOverride Sub RefreshTrees()
        Public MustOverride Sub RefreshDisabledEquipment(ByVal FromModule As BaseEquipmentType)

        Public MustOverride Function GetAllHeatRecoveryStreams(ByVal IsProposed As Boolean) As HeatRecoveryStreams
        ''' <summary>
        ''' Looks a stream up by name within one side. GetAllHeatRecoveryStreams returns the whole
        ''' set for that side.
        ''' </summary>
        Public MustOverride Function GetHeatRecoveryStream(ByVal Name As String, ByVal IsProposed As Boolean) As HeatRecoveryStream

        Public MustOverride Sub UpdateHeatRecoveryStream(ByVal Stream As HeatRecoveryStream, ByVal IsProposed As Boolean)
        ''' <summary>
        ''' One overload takes the stream object and the other takes only its name.
        ''' </summary>
        Public MustOverride Sub UpdateHeatRecoveryStream(ByVal StreamName As String, ByVal IsProposed As Boolean)
        ''' <summary>
        ''' Takes both the name and the stream, so an implementation can locate the entry by name
        ''' even if the stream object is a different instance.
        ''' </summary>
        Public MustOverride Sub HeatRecoveryStreamUpdated(ByVal Name As String, ByVal Stream As HeatRecoveryStream, ByVal IsProposed As Boolean)

        Public MustOverride Sub UpdateNTUCalculator(ByVal EquipmentName As String)

        Public MustOverride Sub DeleteHeatRecoveryStream(ByVal StreamName As String, ByVal IsProposed As Boolean)
        Public MustOverride Sub RemoveDivisionFrom(ByVal DivisionName As String, ByVal StreamName As String, ByVal IsProposed As Boolean)
        Public MustOverride Sub RemoveDivisionFromAllStream(ByVal DivisionName As String, ByVal IsProposed As Boolean)
        ''' <summary>
        ''' Delete and rename notifications are separate members from DeleteHeatRecoveryStream and
        ''' RenameStreamExchanger. Each takes the same IsProposed flag as the operation it follows.
        ''' </summary>
        Public MustOverride Sub OnHeatRecoveryStreamDeleted(ByVal StreamName As String, ByVal IsProposed As Boolean)
        Public MustOverride Sub OnHeatRecoveryStreamRenamed(ByVal OldName As String, ByVal NewName As String, ByVal IsProposed As Boolean)
        Public MustOverride Function GenerateHeatRecoveryStreamsNames(ByVal IsProposed As Boolean) As List(Of String)

        ''' <summary>
        ''' The three context-menu builders follow three tree levels: room, collection and
        ''' equipment. This is the same split as the ROOM, COLLECTION_* and EQUIPMENT types that
        ''' EquipmentTypetoImageKey handles.
        ''' </summary>
        Public MustOverride Function GenerateContextMenu_LevelRoom(ByVal RoomType As BaseEquipmentType) As CustomContextMenuStrip
        Public MustOverride Function GenerateContextMenu_LevelCollection(ByVal CollectionType As BaseEquipmentType, ByVal ModuleType As BaseEquipmentType) As CustomContextMenuStrip
        Public MustOverride Function GenerateContextMenu_LevelEquipment(ByVal EquipmentName As String, ByVal ModuleType As BaseEquipmentType, Optional ByVal IsRenameEnabled As Boolean = True) As CustomContextMenuStrip

        ''' <summary>
        ''' Takes an enumModuleType to narrow the search, while GetEquipment below takes only a name
        ''' and the side.
        ''' </summary>
        Public MustOverride Function GetEquipmentFrom(ByVal ModuleType As enumModuleType, ByVal EquipmentName As String, ByVal IsProposed As Boolean) As BaseEquipment

        Public MustOverride Function GetEquipment(ByVal Name As String, ByVal IsProposed As Boolean) As BaseEquipment
        ''' <summary>
        ''' Takes the list of module selections to draw exchangers from and returns them as one
        ''' ExchangerList.
        ''' </summary>
        Public MustOverride Function ExtractHeatExchangers(ByVal EnabledModules As List(Of Parser.structModuleSelection)) As ExchangerList
        Public MustOverride Sub ImportModules_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ''' <summary>
        ''' Add and Remove take the same ProgressBarItem instance. A caller must keep the item it
        ''' added so it can pass that item when removing.
        ''' </summary>
        Public MustOverride Sub AddLoadingProgressBar(ByVal ProgressBar As TD.SandBar.ProgressBarItem, ByVal StatusValue As String)
        Public MustOverride Sub RemoveLoadingProgressBar(ByVal ProgressBar As TD.SandBar.ProgressBarItem)

        Public MustOverride Sub SaveDialog()


        ''' <summary>
        ''' Tabbed documents are addressed by name. After an item is renamed, RenameTabbedDocument
        ''' lets its tab be found under the new name.
        ''' </summary>
        Public MustOverride Sub CloseTabbedDocument(ByVal Name As String)
        Public MustOverride Sub RenameTabbedDocument(ByVal OldName As String, ByVal NewName As String)
        Public MustOverride Sub CloseAllTabbedDocument()

        Public MustOverride Function FindEquipmentController(ByVal EquipmentName As String) As IEquipmentsController

        Public MustOverride Function UseNTUMethod(ByVal EquipmentName As String) As Boolean

        Public MustOverride Function IsTabbedDocumentVisible(ByVal TabName As String) As Boolean

        Public MustOverride Function GetHelpFilePath() As String

        ''' <summary>
        ''' PrintReport and ShowPdfReport take the same report type and the same optional
        ''' EquipmentName.
        ''' </summary>
        Public MustOverride Sub PrintReport(ByVal ReportType As enumReportType, Optional ByVal EquipmentName As String = "")
        Public MustOverride Sub ShowPdfReport(ByVal ReportType As enumReportType, Optional ByVal EquipmentName As String = "")

        Public MustOverride Sub RestoreDefaultUnitsSetting()
        Public MustOverride Sub RestoreSIUnitsSetting()
        Public MustOverride Sub RestoreImperialUnitsSetting()
        Public MustOverride Function SetFileAssociation() As Boolean

        Public MustOverride Sub SetLanguage(ByVal Language As LanguageSelection)
#End Region
        ''' <summary>
        ''' Each property holds the default unit for one physical quantity. DefaultUnits below gives
        ''' the same kind of defaults keyed by enumUnitType.
        ''' </summary>
        Public MustOverride Property DefaultUnitTemperature() As Temperature
        Public MustOverride Property DefaultUnitDeltaTemperature() As DeltaTemperature
        Public MustOverride Property DefaultUnitPressure() As Pressure
        Public MustOverride Property DefaultUnitSurface() As Surface
        Public MustOverride Property DefaultUnitSurfaceCost() As SurfaceCost
        Public MustOverride Property DefaultUnitPressureDrop() As PressureDrop
        Public MustOverride Property DefaultUnitDensity() As Density
        Public MustOverride Property DefaultUnitElectricPower() As ElectricPower
        Public MustOverride Property DefaultUnitEnergyCost() As EnergyCost
        Public MustOverride Property DefaultUnitCoolingLoad() As CoolingLoad
        Public MustOverride Property DefaultUnitMassFlow() As MassFlow
        Public MustOverride Property DefaultUnitMolecularWeight() As MolecularWeight
        Public MustOverride Property DefaultUnitHeatLoad() As HeatLoad
        Public MustOverride Property DefaultUnitHeatTransferCoefficient() As HeatTransferCoefficient
        Public MustOverride Property DefaultUnitLatentHeat() As LatentHeat
        Public MustOverride Property DefaultUnitLength() As Length
        Public MustOverride Property DefaultUnitSpecificHeat() As SpecificHeat
        Public MustOverride Property DefaultUnitSpecificConsumptionCompressedAir() As SpecificConsumptionCompressedAir
        Public MustOverride Property DefaultUnitSteamProduction() As SteamProduction
        Public MustOverride Property DefaultUnitSpecificConsumptionRefrigeration() As SpecificConsumptionRefrigeration
        Public MustOverride Property DefaultUnitVolumeFlowLiquid() As VolumeFlowLiquid
        Public MustOverride Property DefaultUnitVolumeFlowGas() As VolumeFlowGas
        Public MustOverride Property DefaultUnitMassCost() As MassCost
        Public MustOverride Property DefaultUnitMass() As Mass
        Public MustOverride Property DefaultUnitFuelConsumption() As FuelConsumption
        Public MustOverride Property DefaultUnitMassCostTime() As MassCostTime
        Public MustOverride Property DefaultUnitHumidity() As AirSteam.Units.Humidity
        Public MustOverride Property DefaultUnitDryWet() As DryWet
        Public MustOverride Property DefaultUnitHeatLoadPerMass() As HeatLoadPerMass
        Public MustOverride Property DefaultUnitHeatCapacityFlowRate() As HeatCapacityFlowRate

        ''' <summary>
        ''' Read-only, unlike the typed properties above. It holds defaults as AUnit values keyed by
        ''' enumUnitType, so code can pick a unit from a type value at run time.
        ''' </summary>
        Public MustOverride ReadOnly Property DefaultUnits As SerializableSortedList(Of enumUnitType, AUnit)

        ''' <summary>
        ''' Default property: a caller can write controller(GetType(A), GetType(B)) to get the
        ''' tunnel between two controller types without naming the property.
        ''' </summary>
        Default Public MustOverride ReadOnly Property GetInterControllerTunnel(ByVal From As Type, ByVal [To] As Type) As Controller.IInterControllerTunnel
#End Region

    End Class

End Namespace
