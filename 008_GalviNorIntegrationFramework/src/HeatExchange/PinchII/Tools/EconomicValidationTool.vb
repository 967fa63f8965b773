' Checks the economic inputs of a design network and collects their messages in the error log. It
' then sets the network's IsValid from the balance of the stream, grid and economic validation
' tools. It runs only while Active, and only once both the streams and grid tools report balanced.
' Otherwise it returns, leaving the logs and IsValid as they were. HandleNetworkPropertyChanged
' reruns it when one of the five economic parameters, or the capital or exchanger costs, change on
' the network.
Imports GalviNor.Integration.Framework.BaseFramework

Namespace HeatExchange.PinchII.Model
    Public Class EconomicValidationTool
        Inherits ValidationTool

#Region " Declarations "
        'CONSTS
        Private Const PROPERTY_ANNUALIZATION_FACTOR As String = "AnnualizationFactor",
            PROPERTY_AVAILABILITY_FACTOR As String = "AvailabilityFactor",
            PROPERTY_OPERATING_HOURS As String = "OperatingHours",
            PROPERTY_PLANT_LIFE As String = "PlantLife",
            PROPERTY_RATE_OF_INTEREST As String = "RateOfInterest"
#End Region

#Region " Constructors "
        Public Sub New(network As ANetwork)
            MyBase.New(network)
            AddEventHandlers()
        End Sub
        ''' <summary>
        ''' Handlers are attached again for the copy, as in the public constructor.
        ''' </summary>
        Protected Sub New(validationTool As EconomicValidationTool)
            MyBase.New(DirectCast(validationTool, ValidationTool))
            'EVENT HANDLERS
            AddEventHandlers()
        End Sub
#End Region

#Region " Public Methods "
        Public Overrides Function Clone() As Object
            Return New EconomicValidationTool(Me)
        End Function
        Public Overrides Sub ValidateNetwork()
            If Not Active Then Return
            Try
                'GET NETWORK
                Dim designNetwork As ADesignNetwork = DirectCast(Me.Network, ADesignNetwork)
                'GRID MUST BE BALANCED TO CONTINUE
                If (Not designNetwork.StreamsValidationTool.Balanced()) OrElse (Not designNetwork.GridValidationTool.Balanced()) Then
                    Exit Sub    'EXIT SUB
                End If
                'CLEAR LOGS
                ErrorLog.Clear()
                MessageLog.Clear()
                Dim validationMessage As String = ""
                'NETWORK PROPERTIES
                validationMessage = designNetwork.EconomicsTool(PROPERTY_ANNUALIZATION_FACTOR)
                If validationMessage <> "" Then
                    ErrorLog.Add(New ValidationItem() With {.Id = Me.Network.GUID, .Name = Me.Network.Name, .Comment = validationMessage})
                End If
                validationMessage = designNetwork.EconomicsTool(PROPERTY_AVAILABILITY_FACTOR)
                If validationMessage <> "" Then
                    ErrorLog.Add(New ValidationItem() With {.Id = Me.Network.GUID, .Name = Me.Network.Name, .Comment = validationMessage})
                End If
                validationMessage = designNetwork.EconomicsTool(PROPERTY_OPERATING_HOURS)
                If validationMessage <> "" Then
                    ErrorLog.Add(New ValidationItem() With {.Id = Me.Network.GUID, .Name = Me.Network.Name, .Comment = validationMessage})
                End If
                validationMessage = designNetwork.EconomicsTool(PROPERTY_PLANT_LIFE)
                If validationMessage <> "" Then
                    ErrorLog.Add(New ValidationItem() With {.Id = Me.Network.GUID, .Name = Me.Network.Name, .Comment = validationMessage})
                End If
                validationMessage = designNetwork.EconomicsTool(PROPERTY_RATE_OF_INTEREST)
                If validationMessage <> "" Then
                    ErrorLog.Add(New ValidationItem() With {.Id = Me.Network.GUID, .Name = Me.Network.Name, .Comment = validationMessage})
                End If
                'STREAMS
                Dim utilityStreamItem As UtilityStream = Nothing
                ' Every utility stream in the network is checked the same way for its CostIndex,
                ' and its messages are logged against that stream.
                For Each networkItem As INetworkItem In Me.Network.NetworkItems.Values
                    utilityStreamItem = TryCast(networkItem, UtilityStream)
                    If utilityStreamItem Is Nothing Then Continue For
                    validationMessage = utilityStreamItem("CostIndex")
                    If validationMessage <> "" Then
                        ErrorLog.Add(New ValidationItem() With {.Id = utilityStreamItem.GUID, .Name = utilityStreamItem.Name, .Comment = validationMessage})
                    End If
                Next
                'LOG CHANGED
                NotifyPropertyChanged(PROPERTY_ERROR_LOG)
                NotifyPropertyChanged(PROPERTY_MESSAGE_LOG)
                'LOG VALIDATION RESULT
                If designNetwork.StreamsValidationTool.Balanced() AndAlso designNetwork.GridValidationTool.Balanced() AndAlso designNetwork.EconomicValidationTool.Balanced() Then
                    Me.Network.IsValid = True
                Else
                    Me.Network.IsValid = False
                End If
            Catch ex As Exception
                Throw
            End Try
        End Sub
#End Region

#Region " Event Handlers "
        Protected Overrides Sub HandleNetworkPropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
            Select Case e.PropertyName
                ' The empty cases leave the Select and reach ValidateNetwork. Only Case Else
                ' returns, so any other property name is ignored.
                Case PROPERTY_ANNUALIZATION_FACTOR, PROPERTY_AVAILABILITY_FACTOR, PROPERTY_OPERATING_HOURS, PROPERTY_PLANT_LIFE, PROPERTY_RATE_OF_INTEREST
                Case "CapitalCosts", "ExchangerCosts"
                Case Else
                    Return
            End Select
            ValidateNetwork()
        End Sub
#End Region

    End Class
End Namespace
