' Checks a heat-exchanger design network and fills the inherited ErrorLog and MessageLog with
' ValidationItem entries. ValidateNetwork clears both logs and walks every network item, sending
' streams, exchangers, utility exchangers and energy connectors to their own checks. It then
' raises change notifications for the two logs and sets the network's IsValid flag from the
' Balanced state of three validation tools. Unit checks read text from each unit's editor
' calculator through IDataErrorInfo, asking for a property key and then its message key. A stream
' that is not connected to any unit is logged against its stream group, and the missing duty is
' computed either from the stream's own MCp or from the group's temperature segments.
Imports System.ComponentModel
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util.UtilModule

Namespace HeatExchange.PinchII.Model
Public Class GridValidationTool
   Inherits ValidationTool

#Region "Constants"
   ''' <summary>
   ''' Keys passed to the calculators' IDataErrorInfo indexer. Each value key returns error text
   ''' that goes to ErrorLog, and the matching "...Message" key returns softer text that goes to
   ''' MessageLog. The names must match what the calculators answer to, or the check silently finds
   ''' nothing.
   ''' </summary>
   Private Const PROPERTY_HOT_TIN As String = "HotTin"
   Private Const PROPERTY_HOT_TIN_MESSAGE As String = "HotTinMessage"
   Private Const PROPERTY_HOT_TOUT As String = "HotTout"
   Private Const PROPERTY_HOT_TOUT_MESSAGE As String = "HotToutMessage"
   Private Const PROPERTY_COLD_TIN As String = "ColdTin"
   Private Const PROPERTY_COLD_TIN_MESSAGE As String = "ColdTinMessage"
   Private Const PROPERTY_COLD_TOUT As String = "ColdTout"
   Private Const PROPERTY_COLD_TOUT_MESSAGE As String = "ColdToutMessage"
   Private Const PROPERTY_TIN As String = "Tin"
   Private Const PROPERTY_TIN_MESSAGE As String = "TinMessage"
   Private Const PROPERTY_TOUT As String = "Tout"
   Private Const PROPERTY_TOUT_MESSAGE As String = "ToutMessage"

   ''' <summary>
   ''' Keys used only by ValidateUtilityExchanger (process side temperatures), together with the
   ''' shared DT, Duty and Area keys. Area is read only for exchangers.
   ''' </summary>
   Private Const PROPERTY_PROCESS_TIN As String = "ProcessTin"
   Private Const PROPERTY_PROCESS_TIN_MESSAGE As String = "ProcessTinMessage"
   Private Const PROPERTY_PROCESS_TOUT As String = "ProcessTout"
   Private Const PROPERTY_PROCESS_TOUT_MESSAGE As String = "ProcessToutMessage"
   Private Const PROPERTY_DT As String = "DT"
   Private Const PROPERTY_DT_MESSAGE As String = "DTMessage"
   Private Const PROPERTY_DUTY As String = "Duty"
   Private Const PROPERTY_DUTY_MESSAGE As String = "DutyMessage"
   Private Const PROPERTY_AREA As String = "Area"
   Private Const PROPERTY_AREA_MESSAGE As String = "AreaMessage"

#End Region '"Constants

#Region "Ressources"
   ''' <summary>
   ''' Resource ids read through ResourcesUtil.GetString in the current language.
   ''' </summary>
   Private Const STR_STREAM_NOT_FULLY_SATISFIED As Integer = 14137
   ''' <summary>
   ''' Resource text appended to the unsatisfied-stream message after the computed kW value.
   ''' </summary>
   Private Const STR_IS_MISSING As Integer = 22222
#End Region 'Ressources

#Region "Constructors"
   ''' <summary>
   ''' Builds the tool for a network and wires the inherited event handlers.
   ''' </summary>
   Sub New(network As ANetwork)
      MyBase.New(network)
      AddEventHandlers()
   End Sub

   ''' <summary>
   ''' Copy constructor used by Clone. It also calls AddEventHandlers, so a clone gets its own
   ''' handler registration instead of relying on the source's.
   ''' </summary>
   Protected Sub New(validationTool As GridValidationTool)
      MyBase.New(validationTool)
      AddEventHandlers()
   End Sub
#End Region 'Constructors

#Region "Methods"

   ''' <summary>
   ''' Clone the current <see cref="GridValidationTool"/>
   ''' </summary>
   ''' <returns></returns>
   Public Overrides Function Clone() As Object
      ' The copy goes through the protected copy constructor, so base state is copied by
      ' ValidationTool and handlers are registered again.
      Return New GridValidationTool(Me)
   End Function

   ''' <summary>
   ''' Validate the given <see cref="Exchanger"/> 
   ''' </summary>
   ''' <param name="exchanger">the <see cref="Exchanger"/> to validate</param>
   Private Sub ValidateExchanger(exchanger As Exchanger)
      ' Each property is checked in a fixed pattern: a non-empty error goes to ErrorLog, and only
      ' when there is no error is the message key asked and logged to MessageLog. So each property
      ' adds at most one entry, and the order of blocks sets the order of entries.
      Dim errorMessage As String = ""

      ' The calculator is found by the exchanger's GUID. The CType throws if Network is not an
      ' ADesignNetwork. If no calculator exists or it is a different calculator type, the
      ' exchanger is skipped without any log entry.
      Dim calculator As ExchangerEditorCalculator = TryCast(CType(Network, ADesignNetwork).FindUnknownsCalculatorByIUnitId(exchanger.GUID), ExchangerEditorCalculator)
      If calculator Is Nothing Then Return

      Dim dataError As IDataErrorInfo = calculator
      If dataError Is Nothing Then Return

      ' VB string comparison treats Nothing as equal to "", so a calculator returning Nothing for
      ' a key counts as no error.
      errorMessage = dataError("Unknowns")
      If errorMessage <> "" Then
         ErrorLog.Add(New ValidationItem() With {.Id = exchanger.GUID, .Name = exchanger.Name, .Comment = errorMessage})
      Else
         errorMessage = dataError("UnknownsMessage")
         If errorMessage <> "" Then
            MessageLog.Add(New ValidationItem() With {.Id = exchanger.GUID, .Name = exchanger.Name, .Comment = errorMessage})
         End If
      End If

      errorMessage = dataError(PROPERTY_HOT_TIN)
      If errorMessage <> "" Then
         ErrorLog.Add(New ValidationItem() With {.Id = exchanger.GUID, .Name = exchanger.Name, .Comment = errorMessage})
      Else
         errorMessage = dataError(PROPERTY_HOT_TIN_MESSAGE)
         If errorMessage <> "" Then
            MessageLog.Add(New ValidationItem() With {.Id = exchanger.GUID, .Name = exchanger.Name, .Comment = errorMessage})
         End If
      End If

      errorMessage = dataError(PROPERTY_HOT_TOUT)
      If errorMessage <> "" Then
         ErrorLog.Add(New ValidationItem() With {.Id = exchanger.GUID, .Name = exchanger.Name, .Comment = errorMessage})
      Else
         errorMessage = dataError(PROPERTY_HOT_TOUT_MESSAGE)
         If errorMessage <> "" Then
            MessageLog.Add(New ValidationItem() With {.Id = exchanger.GUID, .Name = exchanger.Name, .Comment = errorMessage})
         End If
      End If

      errorMessage = dataError(PROPERTY_COLD_TIN)
      If errorMessage <> "" Then
         ErrorLog.Add(New ValidationItem() With {.Id = exchanger.GUID, .Name = exchanger.Name, .Comment = errorMessage})
      Else
         errorMessage = dataError(PROPERTY_COLD_TIN_MESSAGE)
         If errorMessage <> "" Then
            MessageLog.Add(New ValidationItem() With {.Id = exchanger.GUID, .Name = exchanger.Name, .Comment = errorMessage})
         End If
      End If

      errorMessage = dataError(PROPERTY_COLD_TOUT)
      If errorMessage <> "" Then
         ErrorLog.Add(New ValidationItem() With {.Id = exchanger.GUID, .Name = exchanger.Name, .Comment = errorMessage})
      Else
         errorMessage = dataError(PROPERTY_COLD_TOUT_MESSAGE)
         If errorMessage <> "" Then
            MessageLog.Add(New ValidationItem() With {.Id = exchanger.GUID, .Name = exchanger.Name, .Comment = errorMessage})
         End If
      End If

      errorMessage = dataError(PROPERTY_DT)
      If errorMessage <> "" Then
         ErrorLog.Add(New ValidationItem() With {.Id = exchanger.GUID, .Name = exchanger.Name, .Comment = errorMessage})
      Else
         errorMessage = dataError(PROPERTY_DT_MESSAGE)
         If errorMessage <> "" Then
            MessageLog.Add(New ValidationItem() With {.Id = exchanger.GUID, .Name = exchanger.Name, .Comment = errorMessage})
         End If
      End If

      errorMessage = dataError(PROPERTY_DUTY)
      If errorMessage <> "" Then
         ErrorLog.Add(New ValidationItem() With {.Id = exchanger.GUID, .Name = exchanger.Name, .Comment = errorMessage})
      Else
         errorMessage = dataError(PROPERTY_DUTY_MESSAGE)
         If errorMessage <> "" Then
            MessageLog.Add(New ValidationItem() With {.Id = exchanger.GUID, .Name = exchanger.Name, .Comment = errorMessage})
         End If
      End If

      ' Area is checked for exchangers only. Utility exchangers and energy connectors have no area
      ' block.
      errorMessage = dataError(PROPERTY_AREA)
      If errorMessage <> "" Then
         ErrorLog.Add(New ValidationItem() With {.Id = exchanger.GUID, .Name = exchanger.Name, .Comment = errorMessage})
      Else
         errorMessage = dataError(PROPERTY_AREA_MESSAGE)
         If errorMessage <> "" Then
            MessageLog.Add(New ValidationItem() With {.Id = exchanger.GUID, .Name = exchanger.Name, .Comment = errorMessage})
         End If
      End If
   End Sub

   ''' <summary>
   ''' Same error-then-message pattern as ValidateExchanger, using an EnergyEditorCalculator and
   ''' only the Unknowns, Tin, Tout and Duty keys. A missing calculator skips the connector.
   ''' </summary>
   Private Sub ValidateEnergy(energy As EnergyConnector)
      Dim errorMessage As String = ""

      Dim calculator As EnergyEditorCalculator = TryCast(CType(Network, ADesignNetwork).FindUnknownsCalculatorByIUnitId(energy.GUID), EnergyEditorCalculator)
      If calculator Is Nothing Then Return

      Dim dataError As IDataErrorInfo = calculator
      If dataError Is Nothing Then Return

      errorMessage = dataError("Unknowns")
      If errorMessage <> "" Then
         ErrorLog.Add(New ValidationItem() With {.Id = energy.GUID, .Name = energy.Name, .Comment = errorMessage})
      Else
         errorMessage = dataError("UnknownsMessage")
         If errorMessage <> "" Then
            MessageLog.Add(New ValidationItem() With {.Id = energy.GUID, .Name = energy.Name, .Comment = errorMessage})
         End If
      End If

      errorMessage = dataError(PROPERTY_TIN)
      If errorMessage <> "" Then
         ErrorLog.Add(New ValidationItem() With {.Id = energy.GUID, .Name = energy.Name, .Comment = errorMessage})
      Else
         errorMessage = dataError(PROPERTY_TIN_MESSAGE)
         If errorMessage <> "" Then
            MessageLog.Add(New ValidationItem() With {.Id = energy.GUID, .Name = energy.Name, .Comment = errorMessage})
         End If
      End If

      errorMessage = dataError(PROPERTY_TOUT)
      If errorMessage <> "" Then
         ErrorLog.Add(New ValidationItem() With {.Id = energy.GUID, .Name = energy.Name, .Comment = errorMessage})
      Else
         errorMessage = dataError(PROPERTY_TOUT_MESSAGE)
         If errorMessage <> "" Then
            MessageLog.Add(New ValidationItem() With {.Id = energy.GUID, .Name = energy.Name, .Comment = errorMessage})
         End If
      End If

      errorMessage = dataError(PROPERTY_DUTY)
      If errorMessage <> "" Then
         ErrorLog.Add(New ValidationItem() With {.Id = energy.GUID, .Name = energy.Name, .Comment = errorMessage})
      Else
         errorMessage = dataError(PROPERTY_DUTY_MESSAGE)
         If errorMessage <> "" Then
            MessageLog.Add(New ValidationItem() With {.Id = energy.GUID, .Name = energy.Name, .Comment = errorMessage})
         End If
      End If
   End Sub

   ''' <summary>
   ''' Runs a full grid check. It needs Network to be an ADesignNetwork, because every branch casts
   ''' to it.
   ''' </summary>
   Public Overrides Sub ValidateNetwork()
      ' An inactive tool returns before touching the logs, so earlier results stay as they were.
      If Not Active Then Return

      ' When stream validation is not balanced, the method returns before clearing the logs and
      ' before setting IsValid. The previous grid results and validity flag are left in place.
      If Not CType(Network, ADesignNetwork).StreamsValidationTool.Balanced() Then Return

      Try
         ' Both logs are rebuilt from scratch on every run. The per-item checks only append, and
         ' ValidateStream reads ErrorLog to avoid adding an entry that is already there.
         ErrorLog.Clear()
         MessageLog.Clear()

         Dim validationText As String = ""
         Dim streamGroup As StreamGroup = Nothing

         ' Branch order matters: an item matching more than one TypeOf test is handled only by the
         ' first branch that matches. Item types other than these four add nothing.
         For Each networkItem As INetworkItem In Network.NetworkItems.Values
            If TypeOf networkItem Is Stream Then
               ValidateStream(CType(networkItem, Stream))
            ElseIf TypeOf networkItem Is Exchanger Then
               ValidateExchanger(CType(networkItem, Exchanger))
            ElseIf TypeOf networkItem Is UtilityExchangerConnector Then
               ValidateUtilityExchanger(CType(networkItem, UtilityExchangerConnector))
            ElseIf TypeOf networkItem Is EnergyConnector Then
               ValidateEnergy(CType(networkItem, EnergyConnector))
            End If
         Next

         ' Notifications are raised once, after all items have been appended, so listeners see the
         ' complete logs.
         NotifyPropertyChanged(PROPERTY_ERROR_LOG)
         NotifyPropertyChanged(PROPERTY_MESSAGE_LOG)

         Dim design As ADesignNetwork = CType(Network, ADesignNetwork)

         ' Validity needs all three tools to report Balanced, including this network's own
         ' GridValidationTool, read through the design.
         If design.StreamsValidationTool.Balanced AndAlso
            design.GridValidationTool.Balanced AndAlso
            design.EconomicValidationTool.Balanced Then
            Network.IsValid = True
         Else
            Network.IsValid = False
         End If

      Catch ex As Exception
         ' Rethrows with the original stack trace. Anything thrown mid-loop leaves the logs partly
         ' filled and IsValid unchanged.
         Throw
      End Try
   End Sub

   ''' <summary>
   ''' Validate the given <see cref="Stream"/>. Check if the stream is connected to exchanger, utility or energy
   ''' </summary>
   ''' <param name="stream">the <see cref="stream"/> to validate</param>
   Private Sub ValidateStream(stream As Stream)
      ' Streams that are connected to any unit return early. Only free streams can be reported as
      ' not fully satisfied.
      If stream Is Nothing Then Return

      Dim errorMessage As String = ""
      Dim design As ADesignNetwork = TryCast(Network, ADesignNetwork)
      If design Is Nothing Then Return
      If design.IsStreamConnectedToIUnit(stream) Then Return

      ' Temperatures are compared in Celsius after rounding to 4 decimals, so tiny differences do
      ' not count. For example, 80.00001 and 80.00004 both round to 80.0000 and the stream passes,
      ' while 150 and 60 differ and the stream is reported.
      If Not Math.Round(stream.InitialTemperature.Value(Temperature.Unit.Celsius), 4).Equals(Math.Round(stream.FinalTemperature.Value(Temperature.Unit.Celsius), 4)) Then
         errorMessage = ResourcesUtil.GetString(STR_STREAM_NOT_FULLY_SATISFIED, LanguageSelection.Current)

         Dim isStreamGroupLogged As Boolean = False
         ' Looks for an entry with the same stream group id and exactly the base message. If one
         ' is found, the stream adds nothing.
         For Each item As ValidationItem In ErrorLog
            If item.Id = stream.StreamGroupId AndAlso item.Comment = errorMessage Then
               isStreamGroupLogged = True
               Exit For
            End If
         Next
         If isStreamGroupLogged Then Return

         Dim streamGroup As StreamGroup = Nothing
         ' When the group id is not found, streamGroup stays Nothing. The entry then uses the
         ' stream's own name and carries no duty figure.
         Network.NetworkItems.TryGetValue(stream.StreamGroupId, streamGroup)

         If streamGroup Is Nothing Then
            ErrorLog.Add(New ValidationItem() With {.Id = stream.StreamGroupId, .Name = stream.Name, .Comment = errorMessage})
         Else
            ' The duty suffix is best effort. Any exception while computing it is swallowed, and
            ' the base message is still logged below.
            Dim duty As Decimal = 0.0
            Try
               If streamGroup.ContainsSegments Then
                  duty = CalculateDutyWithSegment(stream, streamGroup).Value(Global.GalviNor.Units.HeatLoad.Unit.KiloWatt)
               Else
                  duty = CalculateDuty(stream).Value(Global.GalviNor.Units.HeatLoad.Unit.KiloWatt)
               End If

               ' A duty that is not a valid number (for example from HeatLoad.Null) leaves the
               ' message without a kW figure. A valid duty is shown to one decimal, e.g. 90
               ' becomes " (90.0 kW ...)" followed by the resource text.
               If UtilModule.IsValidNumber(duty) Then
                  errorMessage += " (" & FormatNumber(duty, 1) & " kW " & ResourcesUtil.GetString(STR_IS_MISSING, LanguageSelection.Current) & ")"
               End If

            Catch ex As Exception
            End Try

            ' The entry is keyed by the stream group id and named after the group, not after the
            ' stream.
            ErrorLog.Add(New ValidationItem() With {.Id = stream.StreamGroupId, .Name = streamGroup.Name, .Comment = errorMessage})
         End If
      End If
   End Sub


   ''' <summary>
   ''' Compute the duty of a stream
   ''' </summary>
   ''' <param name="stream">the stream to calculate the duty</param>
   ''' <returns>the duty value and unit</returns>
   Private Shared Function CalculateDuty(stream As Stream) As HeatLoad
      ' Returns HeatLoad.Null when the stream or any of its two temperatures and MCp is not a
      ' valid number. Callers test the converted value with IsValidNumber.
      If stream Is Nothing Then Return HeatLoad.Null()
      If Not UnitUtil.AreValidNumbers(stream.InitialTemperature, stream.FinalTemperature, stream.MCp) Then Return HeatLoad.Null()

      Dim tin As Decimal = stream.InitialTemperature.Value(Temperature.Unit.Celsius)
      Dim tout As Decimal = stream.FinalTemperature.Value(Temperature.Unit.Celsius)
      Dim mcp As Decimal = stream.MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)

      ' Duty is MCp times the absolute temperature span, so hot and cold streams both give a
      ' positive value. AbsoluteSplitRatio is a percentage. For example, MCp 2 kW/°C from 150 to
      ' 60 °C gives 180 kW, and a split ratio of 50 scales it to 90 kW. An invalid ratio means no
      ' scaling (factor 1).
      Dim duty As Decimal = mcp * Math.Abs(tin - tout)
      Dim splitFraction = If(UtilModule.IsValidNumber(stream.AbsoluteSplitRatio), (stream.AbsoluteSplitRatio / 100), 1)

      Return New HeatLoad(splitFraction * duty, HeatLoad.Unit.KiloWatt)
   End Function

   ''' <summary>
   ''' Compute the duty of a stream
   ''' </summary>
   ''' <param name="stream">the stream to calculate the duty</param>
   ''' <returns>the duty value and unit</returns>
   Private Shared Function CalculateDutyWithSegment(stream As Stream, streamGroup As StreamGroup) As HeatLoad
      ' Adds up duty over the group's temperature segments that are returned for the stream's
      ' range, each segment using its own MCp. Any segment with an invalid MCp or temperature
      ' makes the whole result HeatLoad.Null. An empty segment list gives 0 kW rather than Null.
      If Not UnitUtil.AreValidNumbers(stream.InitialTemperature, stream.FinalTemperature) Then Return HeatLoad.Null()

      Dim segmentList = streamgroup.FindSegmentsByTemperatures(stream.InitialTemperature, stream.FinalTemperature)

      Dim tin As Decimal = stream.InitialTemperature.Value(Temperature.Unit.Celsius)
      Dim tout As Decimal = stream.FinalTemperature.Value(Temperature.Unit.Celsius)
      Dim duty As Decimal = 0
      For ii As Integer = 0 To segmentlist.Count() - 1
         Dim mcp As Decimal = segmentList(ii).McP.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
         Dim tinSegment As Decimal = segmentlist(ii).InitialTemperature.Value(Temperature.Unit.Celsius)
         Dim toutSegment As Decimal = segmentlist(ii).FinalTemperature.Value(Temperature.Unit.Celsius)

         If Not UtilModule.AreValidNumbers(mcp, tinSegment, toutSegment) Then Return HeatLoad.Null

         ' Clamps each segment to the stream's range. For a hot stream (tin above tout), the
         ' segment start is capped at tin and its end is raised to tout. Every other
         ' classification, cold or undefined, is clamped the opposite way. The cast throws if the
         ' stream is not a PinchStream.
         If CType(stream, PinchStream).IsHotColdOrUndefined = Global.GalviNor.Integration.Framework.HeatExchange.Stream.HotColdOrUndefined.Hot Then
            If tinSegment > tin Then
               tinSegment = tin
            End If
            If toutSegment < tout Then
               toutSegment = tout
            End If
         Else
            If tinSegment < tin Then
               tinSegment = tin
            End If
            If toutSegment > tout Then
               toutSegment = tout
            End If
         End If

         ' The first segment is measured from the stream's tin and the last from its own start to
         ' the stream's tout. A single segment uses the first branch with its clamped end.
         ' Example: a hot stream from 200 to 100 with segments 220→150 (MCp 2), 150→120 (MCp 3)
         ' and 120→80 (MCp 4) gives 2·50 + 3·30 + 4·20 = 270 kW.
         If ii = 0 Then
            duty = duty + mcp * Math.Abs(tin - toutSegment)
         ElseIf ii = segmentlist.Count() - 1 Then
            duty = duty + mcp * Math.Abs(tinSegment - tout)
         Else
            duty = duty + mcp * Math.Abs(tinSegment - toutSegment)
         End If
      Next

      ' Applies the same percentage split as CalculateDuty. An invalid ratio leaves the summed
      ' duty unscaled.
      Dim splitFraction = If(UtilModule.IsValidNumber(stream.AbsoluteSplitRatio), (stream.AbsoluteSplitRatio / 100), 1)
      Return New HeatLoad(splitFraction * duty, HeatLoad.Unit.KiloWatt)
   End Function

   ''' <summary>
   ''' Validate the given <see cref="UtilityExchangerConnector"/> 
   ''' </summary>
   ''' <param name="utilityExchanger">the <see cref="UtilityExchangerConnector"/> to validate</param>
   Private Sub ValidateUtilityExchanger(utilityExchanger As UtilityExchangerConnector)
      ' Same error-then-message pattern as ValidateExchanger, using a
      ' UtilityExchangerEditorCalculator. It checks Unknowns, UtilityStream, process Tin/Tout,
      ' Duty and DT, in that order.
      Dim errorMessage As String = ""
      Dim calculator As UtilityExchangerEditorCalculator = TryCast(CType(Network, ADesignNetwork).FindUnknownsCalculatorByIUnitId(utilityExchanger.GUID), UtilityExchangerEditorCalculator)
      If calculator Is Nothing Then Return

      Dim dataError As IDataErrorInfo = calculator
      If dataError Is Nothing Then Return

      errorMessage = dataError("Unknowns")
      If errorMessage <> "" Then
         ErrorLog.Add(New ValidationItem() With {.Id = utilityExchanger.GUID, .Name = utilityExchanger.Name, .Comment = errorMessage})
      Else
         errorMessage = dataError("UnknownsMessage")
         If errorMessage <> "" Then
            MessageLog.Add(New ValidationItem() With {.Id = utilityExchanger.GUID, .Name = utilityExchanger.Name, .Comment = errorMessage})
         End If
      End If

      errorMessage = dataError("UtilityStream")
      If errorMessage <> "" Then
         ErrorLog.Add(New ValidationItem() With {.Id = utilityExchanger.GUID, .Name = utilityExchanger.Name, .Comment = errorMessage})
      Else
         errorMessage = dataError("UtilityStreamMessage")
         If errorMessage <> "" Then
            MessageLog.Add(New ValidationItem() With {.Id = utilityExchanger.GUID, .Name = utilityExchanger.Name, .Comment = errorMessage})
         End If
      End If

      errorMessage = dataError(PROPERTY_PROCESS_TIN)
      If errorMessage <> "" Then
         ErrorLog.Add(New ValidationItem() With {.Id = utilityExchanger.GUID, .Name = utilityExchanger.Name, .Comment = errorMessage})
      Else
         errorMessage = dataError(PROPERTY_PROCESS_TIN_MESSAGE)
         If errorMessage <> "" Then
            MessageLog.Add(New ValidationItem() With {.Id = utilityExchanger.GUID, .Name = utilityExchanger.Name, .Comment = errorMessage})
         End If
      End If

      errorMessage = dataError(PROPERTY_PROCESS_TOUT)
      If errorMessage <> "" Then
         ErrorLog.Add(New ValidationItem() With {.Id = utilityExchanger.GUID, .Name = utilityExchanger.Name, .Comment = errorMessage})
      Else
         errorMessage = dataError(PROPERTY_PROCESS_TOUT_MESSAGE)
         If errorMessage <> "" Then
            MessageLog.Add(New ValidationItem() With {.Id = utilityExchanger.GUID, .Name = utilityExchanger.Name, .Comment = errorMessage})
         End If
      End If

      errorMessage = dataError(PROPERTY_DUTY)
      If errorMessage <> "" Then
         ErrorLog.Add(New ValidationItem() With {.Id = utilityExchanger.GUID, .Name = utilityExchanger.Name, .Comment = errorMessage})
      Else
         errorMessage = dataError(PROPERTY_DUTY_MESSAGE)
         If errorMessage <> "" Then
            MessageLog.Add(New ValidationItem() With {.Id = utilityExchanger.GUID, .Name = utilityExchanger.Name, .Comment = errorMessage})
         End If
      End If

      errorMessage = dataError(PROPERTY_DT)
      If errorMessage <> "" Then
         ErrorLog.Add(New ValidationItem() With {.Id = utilityExchanger.GUID, .Name = utilityExchanger.Name, .Comment = errorMessage})
      Else
         errorMessage = dataError(PROPERTY_DT_MESSAGE)
         If errorMessage <> "" Then
            MessageLog.Add(New ValidationItem() With {.Id = utilityExchanger.GUID, .Name = utilityExchanger.Name, .Comment = errorMessage})
         End If
      End If
   End Sub

   ''' <summary>
   ''' Empty override: network property changes routed here do not trigger any work in this class.
   ''' Results change only when ValidateNetwork is called.
   ''' </summary>
   Protected Overrides Sub HandleNetworkPropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)

   End Sub
#End Region 'Methods

End Class
End Namespace
