' Shows a network's heater and cooler installation constraints as two bindable lists, one for hot
' stream groups and one for cold ones, and writes the user's utility stream choices back into the
' network's CoolerHeaterInstallationConstraints map, keyed by stream group id. The constructor
' caches the network's utility streams and a placeholder "new" entry, builds both lists, then
' makes the control its own DataContext. Each row offers the placeholder plus opposite-type
' utility streams that meet the temperature-approach limit. Picking the placeholder opens the
' utility stream editor and rebuilds the lists. The three multi-value converters decide whether
' stream-link add and remove actions are enabled, and turn a stream id into a stream name.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Editor
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Util
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util.Collections
Imports System.ComponentModel
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data

Namespace HeatExchange.PinchII.NetworkForm
''' <summary>
''' Logique d'interaction pour HeaterCoolerInstallationConstraintsTable.xaml
''' </summary>
Partial Public Class HeaterCoolerInstallationConstraintsTable
    Implements INetworkView

#Region "Fields"
    ''' <summary>
    ''' Set by the first Dispose(Boolean) call, so a second call skips disposing the collections
    ''' again.
    ''' </summary>
    Private _DisposedValue As Boolean

    Private _IsUpdating As Boolean = False

    Private _Network As ADesignNetwork

    ''' <summary>
    ''' Placeholder entry put first in every row's utility list. Its GUID marks the "new" choice and
    ''' is never stored in the network map.
    ''' </summary>
    Private _NewUtilityStream As UtilityStream

    Private _UnitManager As PinchIIUnitManager

    ''' <summary>
    ''' Snapshot of the network's utility streams taken in the constructor. Streams created through
    ''' the editor are appended here so they show up in later filtered lists.
    ''' </summary>
    Private _UtilityStreams As List(Of UtilityStream)

    ''' <summary>
    ''' Resource identifier passed to ResourcesUtil to get the localized name of the placeholder
    ''' entry.
    ''' </summary>
    Private Const STR_NEW As Integer = 14106

#End Region

#Region "Constructor"
    Public Sub New(ByVal network As ADesignNetwork, unitManager As PinchIIUnitManager)
        MyBase.New()
        InitializeComponent()

        _Network = network
        _UnitManager = unitManager

        _UtilityStreams = New List(Of UtilityStream)
        ' Only items whose runtime type is UtilityStream are kept. Stream groups and units in the
        ' same map are ignored.
        For Each networkItem As INetworkItem In _Network.NetworkItems.Values
            If TypeOf (networkItem) Is UtilityStream Then
                _UtilityStreams.Add(networkItem)
            End If
        Next

        'Setup the new utility stream
        _NewUtilityStream = New UtilityStream With {.Name = ResourcesUtil.GetString(STR_NEW, LanguageSelection.Current)}

        ' Must run after _NewUtilityStream is created, because every row's utility list starts
        ' with that placeholder.
        PopulateStreamConstraints()

        ' The XAML bindings resolve HotStreamConstraints and ColdStreamConstraints against the
        ' control itself.
        Me.DataContext = Me
        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Backed by a dependency property, so assigning a new collection in PopulateStreamConstraints
    ''' updates the bound view.
    ''' </summary>
    Private Property ColdStreamConstraints As CustomObservableCollection(Of HeaterCoolerConstraint)
        Get
            Return CType(Me.GetValue(ColdStreamConstraintsProperty), CustomObservableCollection(Of HeaterCoolerConstraint))
        End Get
        Set(value As CustomObservableCollection(Of HeaterCoolerConstraint))
            Me.SetValue(ColdStreamConstraintsProperty, value)
        End Set
    End Property

    Private Property HotStreamConstraints As CustomObservableCollection(Of HeaterCoolerConstraint)
        Get
            Return CType(Me.GetValue(HotStreamConstraintsProperty), CustomObservableCollection(Of HeaterCoolerConstraint))
        End Get
        Set(value As CustomObservableCollection(Of HeaterCoolerConstraint))
            Me.SetValue(HotStreamConstraintsProperty, value)
        End Set
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Re-entrancy guard for HandleComboBoxSelectionChanged. While it is set, the nested
    ''' SelectionChanged events raised by the editor dialog or by rebuilding the lists are ignored.
    ''' </summary>
    Private _IsPopulatingUtilityStreams As Boolean = False

    ''' <summary>
    ''' Registered without metadata, so the value stays Nothing until PopulateStreamConstraints
    ''' assigns a collection.
    ''' </summary>
    Private Shared ReadOnly ColdStreamConstraintsProperty As DependencyProperty = DependencyProperty.Register("ColdStreamConstraints", GetType(CustomObservableCollection(Of HeaterCoolerConstraint)), GetType(HeaterCoolerInstallationConstraintsTable))

    Private Shared ReadOnly HotStreamConstraintsProperty As DependencyProperty = DependencyProperty.Register("HotStreamConstraints", GetType(CustomObservableCollection(Of HeaterCoolerConstraint)), GetType(HeaterCoolerInstallationConstraintsTable))

    Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
        ' Clears any existing subscriptions first so that calling this again does not stack
        ' handlers.
        RemoveEventHandlers()
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not _DisposedValue Then
            If disposing Then
                RemoveEventHandlers()
                ' Both collections are assigned only when the constructor received a network.
                HotStreamConstraints.Dispose()
                ColdStreamConstraints.Dispose()
            End If
        End If
        _DisposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Builds the choice list for one stream group: the placeholder first, then each cached utility
    ''' stream of the opposite type whose two end-to-end temperature approaches both reach the
    ''' minimum. A missing network or an unknown group id gives an empty list, without even the
    ''' placeholder.
    ''' </summary>
    Private Function GetFilteredUtilityStreamList(ByVal streamGroupId As Guid) As List(Of UtilityStream)
        If _Network Is Nothing Then
            Return New List(Of UtilityStream)
        End If

        Dim streamGroup As StreamGroup = Nothing
        _Network.NetworkItems.TryGetValue(streamGroupId, streamGroup)
        If streamGroup Is Nothing Then
            Return New List(Of UtilityStream)
        End If

        Dim utilityStreams As New List(Of UtilityStream)
        utilityStreams.Add(_NewUtilityStream)
        For Each utilitySt In _UtilityStreams
            ' A utility of the same kind (hot/hot or cold/cold) cannot serve as heater or cooler
            ' for this group.
            If streamGroup.IsHotColdOrUndefined = utilitySt.IsHotColdOrUndefined Then

                Continue For
            End If

            ' Streams with invalid temperatures on either side are left out rather than compared.
            If Not UnitUtil.AreValidNumbers(utilitySt.InitialTemperature, utilitySt.FinalTemperature, streamGroup.InitialTemperature, streamGroup.FinalTemperature) Then
                Continue For
            End If

            Dim delta1 As Decimal = -1, delta2 As Decimal = -1, deltaDtMin As Decimal = -1
            If streamGroup.IsHotColdOrUndefined = Stream.HotColdOrUndefined.Hot Then
                'The utility stream is cold, handle it
                delta1 = streamGroup.InitialTemperature.Value(Units.Temperature.Unit.Celsius) - utilitySt.FinalTemperature.Value(Units.Temperature.Unit.Celsius)
                ' Example for a hot group 150→60 °C and a cold utility 20→40 °C: delta1 = 150 − 40
                ' = 110 and delta2 = 60 − 20 = 40.
                delta2 = streamGroup.FinalTemperature.Value(Units.Temperature.Unit.Celsius) - utilitySt.InitialTemperature.Value(Units.Temperature.Unit.Celsius)
            Else
                'The utility stream is hot
                delta1 = utilitySt.InitialTemperature.Value(Units.Temperature.Unit.Celsius) - streamGroup.FinalTemperature.Value(Units.Temperature.Unit.Celsius)
                ' Example for a cold group 30→80 °C and a hot utility 120→100 °C: delta1 = 120 −
                ' 80 = 40 and delta2 = 100 − 30 = 70.
                delta2 = utilitySt.FinalTemperature.Value(Units.Temperature.Unit.Celsius) - streamGroup.InitialTemperature.Value(Units.Temperature.Unit.Celsius)
            End If

            If _Network.DTMinType = Model.DTMinType.GlobalContribution Then
                deltaDtMin = _Network.GlobalDt.Value(Units.DeltaTemperature.Unit.Celsius)
            Else
                ' Without a global value, the required approach is the sum of both streams' own
                ' contributions. For example, 5 + 3 gives 8 °C.
                deltaDtMin = streamGroup.DTMin.Value(Units.DeltaTemperature.Unit.Celsius) + utilitySt.DTMin.Value(Units.DeltaTemperature.Unit.Celsius)
            End If
            ' Both ends must reach the limit. With a global 10 °C, the hot-group example (110 and
            ' 40) is accepted. A pair with 40 and 6 would be dropped.
            If delta1 >= deltaDtMin AndAlso delta2 >= deltaDtMin Then
                utilityStreams.Add(utilitySt)
            End If
        Next

        Return utilityStreams
    End Function

    ''' <summary>
    ''' True when the unit found last on the group's stream is a utility exchanger connector. That
    ''' means a heater or cooler is already placed there.
    ''' </summary>
    Private Function LastUnitIsUtilityConnector(ByVal streamGroup As StreamGroup) As Boolean
        Dim lastUnit = _Network.FindLastUnit(streamGroup.GUID)
        If TypeOf (lastUnit) Is UtilityExchangerConnector Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Rebuilds both lists from scratch out of the network's constraint map. Each entry maps a
    ''' stream group id to a utility stream id, and each group becomes one row. Groups that are
    ''' neither hot nor cold get a row built but are added to neither list.
    ''' </summary>
    Private Sub PopulateStreamConstraints()
        If _Network Is Nothing Then
            Return
        End If

        HotStreamConstraints = New CustomObservableCollection(Of HeaterCoolerConstraint)
        ColdStreamConstraints = New CustomObservableCollection(Of HeaterCoolerConstraint)

        Dim streamGroup As StreamGroup = Nothing
        Dim utilityStream As UtilityStream = Nothing
        For Each streamGroupId In _Network.CoolerHeaterInstallationConstraints.Keys
            _Network.NetworkItems.TryGetValue(streamGroupId, streamGroup)
            ' The stored value may be Guid.Empty or an id not in the network. In that case the row
            ' starts with no utility stream.
            _Network.NetworkItems.TryGetValue(_Network.CoolerHeaterInstallationConstraints(streamGroupId), utilityStream)

            ' Constraint entries whose stream group is not found in the network produce no row.
            If streamGroup Is Nothing Then

                Continue For
            End If

            Dim canAddConstraint As Boolean
            If LastUnitIsUtilityConnector(streamGroup) Then
                'There is a possibility that the utility stream was changed from another view. Check if we need to update the utility stream
                'in the network
                canAddConstraint = False
                ' When a connector is already placed, its utility stream wins over the stored
                ' constraint. The row is shown with CanAddConstraint off, because another view may
                ' have changed the utility.
                Dim utilityConnector As UtilityExchangerConnector = _Network.FindLastUnit(streamGroup.GUID)
                _Network.NetworkItems.TryGetValue(utilityConnector.UtilityStreamId, utilityStream)
            Else
                canAddConstraint = True
            End If
            Dim heaterCoolerConstraint As New HeaterCoolerConstraint With {.StreamId = streamGroupId, .StreamName = streamGroup.Name,
                                                                                 .CanAddConstraint = canAddConstraint, .UtilityStream = utilityStream}
            'Setup the utility streams
            heaterCoolerConstraint.UtilityStreams.AddRange(GetFilteredUtilityStreamList(streamGroupId))

            ' Hot groups go to the hot list (these need coolers), and cold groups go to the cold
            ' list.
            If streamGroup.IsHotColdOrUndefined = Stream.HotColdOrUndefined.Hot Then
                HotStreamConstraints.Add(heaterCoolerConstraint)
            ElseIf streamGroup.IsHotColdOrUndefined = Stream.HotColdOrUndefined.Cold Then
                ColdStreamConstraints.Add(heaterCoolerConstraint)
            End If
        Next
    End Sub

    Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
    End Sub

    ''' <summary>
    ''' Writes one row's choice into the network map. Only existing keys are changed, so rows never
    ''' add new constraints. No selection and the placeholder both store Guid.Empty.
    ''' </summary>
    Private Sub UpdateCoolerHeaterInstallationConstraints(ByVal heaterCoolerConstraint As HeaterCoolerConstraint)
        If heaterCoolerConstraint Is Nothing Then
            Return
        End If

        If Not _Network.CoolerHeaterInstallationConstraints.ContainsKey(heaterCoolerConstraint.StreamId) Then
            Return
        End If

        Dim utilityStreamId As Guid = Guid.Empty
        If heaterCoolerConstraint.UtilityStream IsNot Nothing Then
            If heaterCoolerConstraint.UtilityStream.GUID <> _NewUtilityStream.GUID Then
                utilityStreamId = heaterCoolerConstraint.UtilityStream.GUID
            End If
        End If

        ' Overwrites any earlier utility id for this stream group.
        _Network.CoolerHeaterInstallationConstraints(heaterCoolerConstraint.StreamId) = utilityStreamId
    End Sub

#End Region

#Region "Event Handlers"
    Private Sub HandleCheckBoxCheckedOrUnchecked(sender As Object, e As RoutedEventArgs)
        Dim ckBox = TryCast(sender, CheckBox)
        If ckBox Is Nothing Then
            Return
        End If

        ' The Tag must hold a HeaterCoolerConstraint, but the row that gets updated is taken from
        ' the checkbox's DataContext.
        If Not TypeOf ckBox.Tag Is HeaterCoolerConstraint Then
            Return
        End If

        UpdateCoolerHeaterInstallationConstraints(TryCast(ckBox.DataContext, HeaterCoolerConstraint))
    End Sub

    Private Sub HandleComboBoxSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        If _IsPopulatingUtilityStreams Then
            'SelectionChanged is fired twice when clicking the "new" entry in the combo box
            Return
        End If

        Dim cmbBox = TryCast(sender, ComboBox)
        If cmbBox Is Nothing Then
            Return
        End If

        ' Set before the editor dialog opens and before the lists are rebuilt, since both can
        ' raise SelectionChanged on this or other combo boxes.
        _IsPopulatingUtilityStreams = True

        'In this case, we must launch a utility stream editor for the user to create a new stream and then add it to the network
        Dim heaterCoolerConstraint = TryCast(cmbBox.DataContext, HeaterCoolerConstraint)
        If heaterCoolerConstraint.UtilityStream IsNot Nothing AndAlso heaterCoolerConstraint.UtilityStream.GUID = _NewUtilityStream.GUID Then
            ' The editor works on a fresh stream with a default name. Nothing is added to the
            ' network unless the temperatures come back valid.
            Dim workingUtilityStream = New Model.UtilityStream With {.Name = _Network.GetNetworkItemDefaultName("Utility Stream")}
            UtilityStreamEditor.ShowDialog(workingUtilityStream, _Network, _UnitManager)
            If UnitUtil.AreValidNumbers(workingUtilityStream.InitialTemperature, workingUtilityStream.FinalTemperature) Then
                'The editor was not cancelled if the temperatures are valid
                _Network.AddOrUpdateNetworkItem(workingUtilityStream)
                ' Added to the cache as well, so the rebuild below can offer it in the rows whose
                ' groups it suits.
                _UtilityStreams.Add(workingUtilityStream)
                heaterCoolerConstraint.UtilityStream = workingUtilityStream
                UpdateCoolerHeaterInstallationConstraints(heaterCoolerConstraint)

                ' Rebuilding replaces both collections, so every row's utility list now includes
                ' the new stream when it fits.
                PopulateStreamConstraints()
            End If
        End If

        ' Runs for every selection. If the placeholder was chosen but the editor left invalid
        ' temperatures, the placeholder is still selected and Guid.Empty is stored.
        UpdateCoolerHeaterInstallationConstraints(heaterCoolerConstraint)
        _IsPopulatingUtilityStreams = False
    End Sub

#End Region

End Class

''' <summary>
''' Enables the "add link" action. values(0) and values(1) are the from and to streams, values(2) is
''' the network, and an optional Boolean in values(4) disables the action. values(3) is required for
''' the count check but is not read.
''' </summary>
Public Class AddStreamsLinkEnabledConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        If values Is Nothing Then
            Return False
        End If
        ' Fewer than four bound values always gives False, so the per-index checks below only
        ' matter for the optional fifth value.
        If values.Count < 4 Then
            Return False
        End If

        Dim fromStream As PinchStream = Nothing
        Dim toStream As PinchStream = Nothing
        Dim network As ADesignNetwork = Nothing
        Dim streamFlag As Boolean = False
        If values.Count >= 1 Then
            fromStream = TryCast(values(0), PinchStream)
        End If
        If values.Count >= 2 Then
            toStream = TryCast(values(1), PinchStream)
        End If
        If values.Count >= 3 Then
            network = TryCast(values(2), ADesignNetwork)
        End If
        If values.Count >= 5 Then
            If TypeOf (values(4)) Is Boolean Then
                streamFlag = values(4)
            End If
        End If

        If fromStream Is Nothing OrElse toStream Is Nothing OrElse network Is Nothing Then
            Return False
        End If

        If streamFlag Then
            Return False
        End If

        If network.IsLocked Then
            Return False
        End If

        ' A stream cannot be linked to itself.
        If fromStream.GUID = toStream.GUID Then
            Return False
        End If

        ' A new link with the same from and to ids is passed to Contains. Whether an existing link
        ' counts as a match depends on how StreamsTemperatureLink compares.
        Dim streamsLink = New StreamsTemperatureLink() With {.FromId = fromStream.GUID, .ToId = toStream.GUID}
        If network.StreamsTemperatureLinks.Contains(streamsLink) Then
            Return False
        End If

        Return True
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Return {Binding.DoNothing}
    End Function
End Class

''' <summary>
''' Enables the "remove link" action. Values are matched by type, not position, and the last Boolean
''' seen wins. The result is True only when a network is present, the flag is False and the network
''' is unlocked.
''' </summary>
Public Class RemoveStreamsLinkEnabledConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        Dim network As ADesignNetwork = Nothing
        Dim streamFlag As Boolean = False
        For Each value As Object In values
            If TypeOf (value) Is ADesignNetwork Then
                network = value
            ElseIf TypeOf (value) Is Boolean Then
                streamFlag = value
            End If
        Next

        If streamFlag Then
            Return False
        End If

        If network Is Nothing Then
            Return False
        End If

        If network.IsLocked Then
            Return False
        End If

        Return True
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class

''' <summary>
''' Matches a Guid and a network by type among the bound values and returns the name of the stream
''' with that id. If either is missing, or the id is not a PinchStream in the network, it returns an
''' empty string.
''' </summary>
Public Class IdToStreamNameConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        Dim streamId As Guid = Guid.Empty
        Dim network As ADesignNetwork = Nothing
        For Each value As Object In values
            If TypeOf (value) Is Guid Then
                streamId = value
            ElseIf TypeOf (value) Is ADesignNetwork Then
                network = value
            End If
        Next

        If network Is Nothing Then
            Return ""
        End If

        Dim stream As PinchStream = Nothing
        network.NetworkItems.TryGetValue(streamId, stream)
        If stream Is Nothing Then
            Return ""
        End If

        Return stream.Name
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class
End Namespace
