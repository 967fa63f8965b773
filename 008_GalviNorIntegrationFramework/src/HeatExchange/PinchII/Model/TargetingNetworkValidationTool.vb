' Validates a targeting-mode heat-exchange network and records each problem as a ValidationItem in
' ErrorLog. ValidateNetwork clears both logs, reads the network-level GlobalDT error text, then
' walks every network item. Depending on the network's input data format, it sends either units or
' streams to a per-item checker. Most per-item checks stop at the first failure, so an item
' usually gets one entry. After the loop it raises change notifications for both logs, and sets
' Network.IsValid to true only when ErrorLog is empty.
#Region "Imports"

Imports System.ComponentModel

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ValidationRules
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util
#End Region

Namespace HeatExchange.PinchII.Model
    Public Class TargetingNetworkValidationTool
        Inherits ValidationTool

#Region "Properties"
#Region "Constants"
        ''' <summary>
        ''' Key passed to the network's Item indexer, which returns the GlobalDT error text for the
        ''' whole network, or an empty string when there is none.
        ''' </summary>
        Private Const PROPERTY_GLOBAL_DT As String = "GlobalDT"

        ''' <summary>
        ''' Resource string ids. ResourcesUtil.GetString formats each one with the name of the unit
        ''' or stream being reported.
        ''' </summary>
        Private Const STR_NOT_FULLY_SATISFIED As Int32 = 14164
        Private Const STR_TOUT_MUST_BE_LOWER_THAN_TIN As Int32 = 14108
        Private Const STR_TIN_MUST_BE_LOWER_THAN_TOUT As Int32 = 14090
#End Region 'Constants
#End Region 'Properties

#Region "Constructors"
        ''' <summary>
        ''' Both constructors call AddEventHandlers after the base construction, so a clone is wired
        ''' the same way as a fresh instance.
        ''' </summary>
        Public Sub New(ByVal network As ANetwork)
            MyBase.New(network)
            AddEventHandlers()
        End Sub

        Protected Sub New(ByVal validationTool As TargetingNetworkValidationTool)
            MyBase.New(validationTool)
            AddEventHandlers()
        End Sub
#End Region 'Constructors


#Region "Methods"
#Region "Public"
        ''' <summary>
        ''' Copies through the protected copy constructor, so the clone is built from this tool by
        ''' the base class.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New TargetingNetworkValidationTool(Me)
        End Function

#End Region 'Public

#Region "Private"
#Region "IUnit Validation"

        ''' <summary>
        ''' Checks the hot side and then the cold side with the same sequence: valid inlet and
        ''' outlet temperatures, DTMin when it is set per stream, a non-empty name, and the
        ''' StreamTinRule. The first failure logs an entry keyed by the unit's GUID and returns.
        ''' Duty and the exchanger temperature crossing are checked only when both streams pass.
        ''' </summary>
        Private Sub ValidateIUnitInTargetingMode(ByVal unit As IUnit)
            Dim validationError As String = ""
            ' Either stream may be Nothing. Missing streams and utility streams are skipped rather
            ' than reported.
            Dim hotStream As PinchStream = Network.FindIUnitHotStream(unit)
            Dim coldStream As PinchStream = Network.FindIUnitColdStream(unit)

            'hot streams
            If hotStream IsNot Nothing AndAlso Not TypeOf hotStream Is UtilityStream Then
                If Not UnitUtil.AreValidNumbers(hotStream.InitialTemperature, hotStream.FinalTemperature) Then
                    validationError = ResourcesUtil.GetString(STR_NOT_FULLY_SATISFIED, unit.Name)
                    ErrorLog.Add(New ValidationItem() With {.Id = unit.GUID, .Name = unit.Name, .Comment = validationError})
                    Exit Sub
                End If

                'Validate DTMin
                If Network.DTMinType = DTMinType.IndividualContribution AndAlso Not UnitUtil.IsValidNumber(hotStream.DTMin) Then
                    validationError = ResourcesUtil.GetString(STR_NOT_FULLY_SATISFIED, unit.Name)
                    ErrorLog.Add(New ValidationItem() With {.Id = unit.GUID, .Name = unit.Name, .Comment = validationError})
                    Exit Sub
                End If

                ' Validate Stream name
                If UtilModule.IsNullOrEmptyString(hotStream.Name) Then
                    validationError = ResourcesUtil.GetString(STR_NOT_FULLY_SATISFIED, unit.Name)
                    ErrorLog.Add(New ValidationItem() With {.Id = unit.GUID, .Name = unit.Name, .Comment = validationError})
                    Exit Sub
                End If

                ' Validate for to and from tins
                Dim ps As StreamTinRule = StreamTinRule.GetValidator()
                ' A non-empty result is the rule's own error message and is logged unchanged,
                ' instead of the generic not-satisfied text.
                validationError = ps.ValidateError(hotStream)

                If Not UtilModule.IsNullOrEmptyString(validationError) Then
                    ErrorLog.Add(New ValidationItem() With {.Id = unit.GUID, .Name = unit.Name, .Comment = validationError})
                    Exit Sub
                Else

                End If
            End If

            If coldStream IsNot Nothing AndAlso Not TypeOf coldStream Is UtilityStream Then
                If Not UnitUtil.AreValidNumbers(coldStream.InitialTemperature, coldStream.FinalTemperature) Then
                    validationError = ResourcesUtil.GetString(STR_NOT_FULLY_SATISFIED, unit.Name)
                    ErrorLog.Add(New ValidationItem() With {.Id = unit.GUID, .Name = unit.Name, .Comment = validationError})
                    Exit Sub
                End If
                'Validate DTMin
                If Network.DTMinType = DTMinType.IndividualContribution AndAlso Not UnitUtil.IsValidNumber(coldStream.DTMin) Then
                    validationError = ResourcesUtil.GetString(STR_NOT_FULLY_SATISFIED, unit.Name)
                    ErrorLog.Add(New ValidationItem() With {.Id = unit.GUID, .Name = unit.Name, .Comment = validationError})
                    Exit Sub
                End If

                ' Validate Stream name
                If UtilModule.IsNullOrEmptyString(coldStream.Name) Then
                    validationError = ResourcesUtil.GetString(STR_NOT_FULLY_SATISFIED, unit.Name)
                    ErrorLog.Add(New ValidationItem() With {.Id = unit.GUID, .Name = unit.Name, .Comment = validationError})
                    Exit Sub
                End If

                ' Validate for to and from tins
                Dim ps As StreamTinRule = StreamTinRule.GetValidator()
                ' Same rule as on the hot side; its message is logged as returned.
                validationError = ps.ValidateError(coldStream)
                If Not UtilModule.IsNullOrEmptyString(validationError) Then
                    ErrorLog.Add(New ValidationItem() With {.Id = unit.GUID, .Name = unit.Name, .Comment = validationError})
                    Exit Sub
                Else

                End If
            End If

            'Validate Duty
            If Not UnitUtil.IsValidNumber(unit.Duty) Then
                ' No Exit Sub here, so an exchanger with an invalid duty can also collect a
                ' temperature-crossing entry below.
                validationError = ResourcesUtil.GetString(STR_NOT_FULLY_SATISFIED, unit.Name)
                ErrorLog.Add(New ValidationItem() With {.Id = unit.GUID, .Name = unit.Name, .Comment = validationError})
            End If

            If TypeOf unit Is Exchanger Then

                ' Both values are read in Celsius, so the comparison does not depend on the units
                ' they were entered in. For example, hot inlet 150 and cold outlet 160 gives 160 <
                ' 150 false, which is an error. Equal values also fail.
                If hotStream IsNot Nothing AndAlso coldStream IsNot Nothing AndAlso UnitUtil.AreValidNumbers(hotStream.InitialTemperature, coldStream.FinalTemperature) Then
                    If Not coldStream.FinalTemperature.Value(Temperature.Unit.Celsius) < hotStream.InitialTemperature.Value(Temperature.Unit.Celsius) Then
                        validationError = ResourcesUtil.GetString(STR_TOUT_MUST_BE_LOWER_THAN_TIN, unit.Name)
                        ErrorLog.Add(New ValidationItem() With {.Id = unit.GUID, .Name = unit.Name, .Comment = validationError})
                        Exit Sub
                    End If
                End If
                ' The cold inlet must be strictly below the hot outlet. For example, hot outlet 60
                ' and cold inlet 60 fails.
                If hotStream IsNot Nothing AndAlso coldStream IsNot Nothing AndAlso UnitUtil.AreValidNumbers(hotStream.FinalTemperature, coldStream.InitialTemperature) Then
                    If Not coldStream.InitialTemperature.Value(Temperature.Unit.Celsius) < hotStream.FinalTemperature.Value(Temperature.Unit.Celsius) Then
                        validationError = ResourcesUtil.GetString(STR_TIN_MUST_BE_LOWER_THAN_TOUT, unit.Name)
                        ErrorLog.Add(New ValidationItem() With {.Id = unit.GUID, .Name = unit.Name, .Comment = validationError})
                        Exit Sub
                    End If
                End If
            End If
        End Sub

#End Region 'IUnit Validation


#End Region 'Private
#End Region 'Methods

        ''' <summary>
        ''' When the tool is inactive this returns at once, so the logs and IsValid keep their
        ''' previous contents.
        ''' </summary>
        Public Overrides Sub ValidateNetwork()
            If Not Active Then
                Exit Sub
            End If

            Try
                ' Both logs are cleared so they hold only the results of this run.
                ErrorLog.Clear()
                MessageLog.Clear()
                Dim validationError As String = ""
                Dim targetingModel As TargetingNetwork = Network
                ' A non-empty string is treated as a network-level error and is logged against the
                ' network's GUID.
                validationError = Network.Item(PROPERTY_GLOBAL_DT)
                If validationError <> "" Then
                    ErrorLog.Add(New ValidationItem() With {.Id = Network.GUID, .Name = Network.Name, .Comment = validationError})
                End If
                For Each networkItem As INetworkItem In Network.NetworkItems.Values
                    Dim idi As IDataErrorInfo = TryCast(networkItem, IDataErrorInfo)

                    ' Only items that match the current format are checked. In StreamsOnly mode
                    ' units are ignored, and in HeatExchangers mode standalone stream items are
                    ' ignored.
                    Select Case targetingModel.InputDataFormat
                        Case InputDataFormatUtil.InputDataFormat.HeatExchangers
                            If TypeOf networkItem Is IUnit Then
                                ValidateIUnitInTargetingMode(DirectCast(networkItem, IUnit))
                            End If
                        Case InputDataFormatUtil.InputDataFormat.StreamsOnly
                            If TypeOf networkItem Is PinchStream Then
                                ValidateStreamInTargetingMode(DirectCast(networkItem, PinchStream))
                            End If
                    End Select
                Next

                ' Listeners are notified only after the whole loop, so they see the complete logs
                ' of this run.
                NotifyPropertyChanged(PROPERTY_ERROR_LOG)
                NotifyPropertyChanged(PROPERTY_MESSAGE_LOG)
                ' If an exception escapes, this line is not reached, so IsValid keeps its old
                ' value while the logs may hold partial results.
                Network.IsValid = ErrorLog.Count = 0
            Catch ex As Exception
                ' Rethrows with the original stack trace intact.
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Applies the same sequence as the per-stream part of unit validation, but entries are
        ''' keyed by the stream's own GUID. A Nothing stream is silently accepted.
        ''' </summary>
        Private Sub ValidateStreamInTargetingMode(stream As PinchStream)
            Dim validationError As String = ""

            If stream Is Nothing Then
            Else
                ' The stream is not null. We do the validation here depending on the DT Options
                If Not UnitUtil.AreValidNumbers(stream.InitialTemperature, stream.FinalTemperature, stream.Duty) Then
                    ' In streams-only mode the duty belongs to the stream, so it is required here
                    ' together with both temperatures.
                    validationError = ResourcesUtil.GetString(STR_NOT_FULLY_SATISFIED, stream.Name)
                    ErrorLog.Add(New ValidationItem() With {.Id = stream.GUID, .Name = stream.Name, .Comment = validationError})
                    Exit Sub
                End If

                ' Validate DTMin if required

                If Network.DTMinType = DTMinType.IndividualContribution AndAlso Not UnitUtil.IsValidNumber(stream.DTMin) Then
                    validationError = ResourcesUtil.GetString(STR_NOT_FULLY_SATISFIED, stream.Name)
                    ErrorLog.Add(New ValidationItem() With {.Id = stream.GUID, .Name = stream.Name, .Comment = validationError})
                    Exit Sub
                End If

                ' Validate Stream name
                If UtilModule.IsNullOrEmptyString(stream.Name) Then
                    ' The name is empty at this point, so the message is formatted with an empty
                    ' name and identifies the stream only through its GUID.
                    validationError = ResourcesUtil.GetString(STR_NOT_FULLY_SATISFIED, stream.Name)
                    ErrorLog.Add(New ValidationItem() With {.Id = stream.GUID, .Name = stream.Name, .Comment = validationError})
                    Exit Sub
                End If

                ' Validate for to and from tins
                Dim ps As StreamTinRule = StreamTinRule.GetValidator()
                validationError = ps.ValidateError(stream)

                If Not UtilModule.IsNullOrEmptyString(validationError) Then
                    ErrorLog.Add(New ValidationItem() With {.Id = stream.GUID, .Name = stream.Name, .Comment = validationError})
                    Exit Sub
                Else
                    ' validation successful
                End If
            End If
        End Sub

        ''' <summary>
        ''' Left empty, so changes to network properties do not start a validation from this tool.
        ''' </summary>
        Protected Overrides Sub HandleNetworkPropertyChanged(sender As Object, e As PropertyChangedEventArgs)

        End Sub
    End Class
End Namespace
