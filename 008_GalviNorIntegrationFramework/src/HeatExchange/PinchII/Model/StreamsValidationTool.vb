' Collects validation errors and informational messages for a heat-exchange network and its stream
' groups and utility streams, by reading each object's IDataErrorInfo indexer with fixed property
' keys. ValidateNetwork clears both logs, checks the network's global DT entry, sends each network
' item by type to ValidateStreamGroup or ValidateUtilityStream, raises change notifications for
' both logs, and then sets the network's IsValid flag. For every property, the error key is read
' first, and the matching "Message" key is read only when the error is empty. DTMin entries are
' checked only when the network uses individual DT contributions. A change to DTMinType or
' GlobalDT on the network triggers a full revalidation.
Imports System.ComponentModel
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework

Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' Validation rules of streamGroups
    ''' </summary>
    Public Class StreamsValidationTool
        Inherits ValidationTool

        ''' <summary>
        ''' These keys are passed to IDataErrorInfo indexers. A plain key returns error text, and
        ''' its paired "Message" key returns a non-blocking message. An empty string means there is
        ''' nothing to report.
        ''' </summary>
        Private Const PROPERTY_GLOBALDT = "GlobalDT"
        Private Const PROPERTY_TOUT = "Tout"
        Private Const PROPERTY_TOUT_MESSAGE = "ToutMessage"
        Private Const PROPERTY_TIN = "Tin"
        Private Const PROPERTY_TIN_MESSAGE = "TinMessage"
        Private Const PROPERTY_DUTY = "Duty"
        Private Const PROPERTY_DUTY_MESSAGE = "DutyMessage"
        Private Const PROPERTY_HTC = "Htc"
        Private Const PROPERTY_HTC_MESSAGE = "HtcMessage"
        Private Const PROPERTY_MCP = "MCp"
        Private Const PROPERTY_MCP_MESSAGE = "MCpMessage"
        Private Const PROPERTY_TEMPERATURE_FLEXIBILITY = "TemperatureFlexibility"
        Private Const PROPERTY_TEMPERATURE_FLEXIBILITY_MESSAGE = "TemperatureFlexibilityMessage"

        Public Sub New(ByVal network As ANetwork)
            MyBase.New(network)
            ' Both constructors call AddEventHandlers, so an instance produced by Clone gets the
            ' same handler registration as one built directly from a network.
            AddEventHandlers()
        End Sub

        Protected Sub New(ByVal validationTool As StreamsValidationTool)
            MyBase.New(validationTool)
            AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Cloning goes through the protected copy constructor, which hands this tool to the base
        ''' copy constructor.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New StreamsValidationTool(Me)
        End Function

        ''' <summary>
        ''' Validates the network and network items
        ''' Fills the validationItems collections
        ''' Sets IsValid to False if invalid item
        ''' </summary>
        Public Overrides Sub ValidateNetwork()
            ' When the tool is inactive, the logs keep whatever the previous run produced and
            ' IsValid is not touched.
            If Not Active Then Exit Sub
            Try
                ' Clear validation items
                ErrorLog.Clear()
                ' Both logs are rebuilt from scratch on each run, so entries never accumulate
                ' across repeated revalidations.
                MessageLog.Clear()

                Dim stringError = ""
                'Validates Network properties
                stringError = ""
                ' The network's own GlobalDT error goes to ErrorLog under the network's GUID. No
                ' message key is read at network level.
                stringError = Network.Item(PROPERTY_GLOBALDT)
                ' Verify Network error
                If stringError <> "" Then
                    ErrorLog.Add(New ValidationItem() With {.Id = Network.GUID, .Name = Network.Name, .Comment = stringError})
                End If

                'Validates StreamGroups
                For Each networkItem As INetworkItem In Network.NetworkItems.Values
                    ' Items that are neither a StreamGroup nor a UtilityStream are skipped without
                    ' any entry.
                    If TypeOf networkItem Is StreamGroup Then
                        ValidateStreamGroup(networkItem)
                    ElseIf TypeOf networkItem Is UtilityStream Then
                        ValidateUtilityStream(networkItem)
                    End If
                Next

                ' Notifications are raised once, after every item has been logged, so bound views
                ' refresh once per run rather than once per entry.
                NotifyPropertyChanged(PROPERTY_ERROR_LOG)
                NotifyPropertyChanged(PROPERTY_MESSAGE_LOG)

                ' CType throws if Network is not an ADesignNetwork, and the Catch below rethrows
                ' it. IsValid is True only when all three tools report Balanced. It is not derived
                ' directly from the ErrorLog entries added above.
                Dim pinchIINetwork As ADesignNetwork = CType(Network, ADesignNetwork)
                If pinchIINetwork.StreamsValidationTool.Balanced AndAlso pinchIINetwork.GridValidationTool.Balanced AndAlso pinchIINetwork.EconomicValidationTool.Balanced Then
                    Network.IsValid = True
                Else
                    Network.IsValid = False
                End If
            Catch ex As Exception
                ' Throw without an argument keeps the original stack trace, so callers see the
                ' exception as first raised.
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Validates the item
        ''' </summary>
        Private Sub ValidateStreamGroup(ByVal streamGroup As StreamGroup)
            ' For each property, an error suppresses its message, so each property adds at most
            ' one entry. For example, if Tout returns "a" and ToutMessage returns "b", only "a" is
            ' logged, in ErrorLog. A null group adds nothing.
            If streamGroup Is Nothing Then Exit Sub
            Dim stringError = ""
            Dim dataErrorInfo As IDataErrorInfo = streamGroup

            If dataErrorInfo Is Nothing Then Exit Sub
            'Verify errors Tout
            stringError = dataErrorInfo(PROPERTY_TOUT)
            If stringError <> "" Then
                ErrorLog.Add(New ValidationItem() With {.Id = streamGroup.GUID, .Name = streamGroup.Name, .Comment = stringError})
            Else
                'verify messages
                stringError = dataErrorInfo(PROPERTY_TOUT_MESSAGE)
                If stringError <> "" Then
                    MessageLog.Add(New ValidationItem() With {.Id = streamGroup.GUID, .Name = streamGroup.Name, .Comment = stringError})
                End If
            End If

            'Verify errors Tin
            stringError = dataErrorInfo(PROPERTY_TIN)
            If stringError <> "" Then
                ErrorLog.Add(New ValidationItem() With {.Id = streamGroup.GUID, .Name = streamGroup.Name, .Comment = stringError})
            Else
                'verify messages
                stringError = dataErrorInfo(PROPERTY_TIN_MESSAGE)
                If stringError <> "" Then
                    MessageLog.Add(New ValidationItem() With {.Id = streamGroup.GUID, .Name = streamGroup.Name, .Comment = stringError})
                End If
            End If

            'Verify errors Duty
            stringError = dataErrorInfo(PROPERTY_DUTY)
            If stringError <> "" Then
                ErrorLog.Add(New ValidationItem() With {.Id = streamGroup.GUID, .Name = streamGroup.Name, .Comment = stringError})
            Else
                'verify messages
                stringError = dataErrorInfo(PROPERTY_DUTY_MESSAGE)
                If stringError <> "" Then
                    MessageLog.Add(New ValidationItem() With {.Id = streamGroup.GUID, .Name = streamGroup.Name, .Comment = stringError})
                End If
            End If

            'Verify errors Htc
            stringError = dataErrorInfo(PROPERTY_HTC)
            If stringError <> "" Then
                ErrorLog.Add(New ValidationItem() With {.Id = streamGroup.GUID, .Name = streamGroup.Name, .Comment = stringError})
            Else
                'Verify messages
                stringError = dataErrorInfo(PROPERTY_HTC_MESSAGE)
                If stringError <> "" Then
                    MessageLog.Add(New ValidationItem() With {.Id = streamGroup.GUID, .Name = streamGroup.Name, .Comment = stringError})
                End If
            End If

            'Verify errors Mcp
            stringError = dataErrorInfo(PROPERTY_MCP)
            If stringError <> "" Then
                ErrorLog.Add(New ValidationItem() With {.Id = streamGroup.GUID, .Name = streamGroup.Name, .Comment = stringError})
            Else
                'verify messages
                stringError = dataErrorInfo(PROPERTY_MCP_MESSAGE)
                If stringError <> "" Then
                    MessageLog.Add(New ValidationItem() With {.Id = streamGroup.GUID, .Name = streamGroup.Name, .Comment = stringError})
                End If
            End If

            ' DTMin is per-stream only under individual contribution. Under any other DTMinType,
            ' the per-stream DTMin keys are never read, and the network-level GlobalDT check above
            ' applies instead.
            If (Network.DTMinType = DTMinType.IndividualContribution) Then
                'Verify errors DTMin
                stringError = dataErrorInfo("DTMin")
                If stringError <> "" Then
                    ErrorLog.Add(New ValidationItem() With {.Id = streamGroup.GUID, .Name = streamGroup.Name, .Comment = stringError})
                Else
                    'verify messages
                    stringError = dataErrorInfo("DTMinMessage")
                    If stringError <> "" Then
                        MessageLog.Add(New ValidationItem() With {.Id = streamGroup.GUID, .Name = streamGroup.Name, .Comment = stringError})
                    End If
                End If
            End If

            ' Temperature flexibility is checked only for ProcessStreamGroup instances. Other
            ' stream groups skip this key.
            If (TypeOf streamGroup Is ProcessStreamGroup) Then
                'Verify errors TemperatureFlexibility
                stringError = dataErrorInfo(PROPERTY_TEMPERATURE_FLEXIBILITY)
                If stringError <> "" Then
                    ErrorLog.Add(New ValidationItem() With {.Id = streamGroup.GUID, .Name = streamGroup.Name, .Comment = stringError})
                Else
                    'verify messages
                    stringError = dataErrorInfo(PROPERTY_TEMPERATURE_FLEXIBILITY_MESSAGE)
                    If stringError <> "" Then
                        MessageLog.Add(New ValidationItem() With {.Id = streamGroup.GUID, .Name = streamGroup.Name, .Comment = stringError})
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Utility streams follow the same error-then-message pattern, but only Tout, Tin, Htc and
        ''' the conditional DTMin are checked. There is no Duty, MCp or temperature flexibility
        ''' check.
        ''' </summary>
        Private Sub ValidateUtilityStream(ByVal utilityStream As UtilityStream)
            If utilityStream Is Nothing Then Exit Sub
            Dim stringError = ""
            Dim dataErrorInfo As IDataErrorInfo = utilityStream
            If dataErrorInfo Is Nothing Then Exit Sub
            'Verify errors Tout
            stringError = dataErrorInfo(PROPERTY_TOUT)
            If stringError <> "" Then
                ErrorLog.Add(New ValidationItem() With {.Id = utilityStream.GUID, .Name = utilityStream.Name, .Comment = stringError})
            Else
                'verify messages
                stringError = dataErrorInfo(PROPERTY_TOUT_MESSAGE)
                If stringError <> "" Then
                    MessageLog.Add(New ValidationItem() With {.Id = utilityStream.GUID, .Name = utilityStream.Name, .Comment = stringError})
                End If
            End If

            'Verify errors Tin
            stringError = dataErrorInfo(PROPERTY_TIN)
            If stringError <> "" Then
                ErrorLog.Add(New ValidationItem() With {.Id = utilityStream.GUID, .Name = utilityStream.Name, .Comment = stringError})
            Else
                'verify messages
                stringError = dataErrorInfo(PROPERTY_TIN_MESSAGE)
                If stringError <> "" Then
                    MessageLog.Add(New ValidationItem() With {.Id = utilityStream.GUID, .Name = utilityStream.Name, .Comment = stringError})
                End If
            End If

            'Verify errors Htc
            stringError = dataErrorInfo(PROPERTY_HTC)
            If stringError <> "" Then
                ErrorLog.Add(New ValidationItem() With {.Id = utilityStream.GUID, .Name = utilityStream.Name, .Comment = stringError})
            Else
                'Verify messages
                stringError = dataErrorInfo(PROPERTY_HTC_MESSAGE)
                If stringError <> "" Then
                    MessageLog.Add(New ValidationItem() With {.Id = utilityStream.GUID, .Name = utilityStream.Name, .Comment = stringError})
                End If
            End If

            If (Network.DTMinType = DTMinType.IndividualContribution) Then
                'Verify errors DTMin
                stringError = dataErrorInfo("DTMin")
                If stringError <> "" Then
                    ErrorLog.Add(New ValidationItem() With {.Id = utilityStream.GUID, .Name = utilityStream.Name, .Comment = stringError})
                Else
                    'verify messages
                    stringError = dataErrorInfo("DTMinMessage")
                    If stringError <> "" Then
                        MessageLog.Add(New ValidationItem() With {.Id = utilityStream.GUID, .Name = utilityStream.Name, .Comment = stringError})
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' On network property changed
        ''' </summary>
        Protected Overrides Sub HandleNetworkPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
            ' DTMinType decides whether per-stream DTMin keys are read, and GlobalDT feeds the
            ' network-level error, so a change to either can alter the logs. Other network
            ' property changes are ignored here.
            If e.PropertyName = "DTMinType" Or e.PropertyName = PROPERTY_GLOBALDT Then
                ValidateNetwork()
            End If
        End Sub

    End Class

End Namespace
