' A user control that lists the default utilities in two views, hot and cold, and copies the
' chosen one's settings into the UtilityStream passed to the constructor. Utilities from
' DefaultUtilityList are split by their hot/cold kind. Utilities of undefined kind appear in
' neither view. Selecting a row in either view overwrites the stream's temperatures, DTMin, Htc
' and CostIndex with clones of the row's values. A double-click or the Enter key raises Closing so
' the host can close the control. Dispose also disposes the EnergyCostMultiConverter resource when
' it can.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Units

Namespace HeatExchange.PinchII.NetworkForm
    Partial Public Class DefaultUtilityTable
        Inherits System.Windows.Controls.UserControl
        Implements IDisposable

#Region "Attributes  & events"

        ''' <summary>
        ''' Raised without data, because the stream already holds the selected values.
        ''' </summary>
        Public Event Closing(ByVal sender As Object, ByVal e As System.EventArgs)
        ''' <summary>
        ''' To detect redundant calls
        ''' </summary>
        ''' <remarks></remarks>
        Private _DisposedValue As Boolean
        ''' <summary>
        ''' Both lists are filled once in the constructor and then used directly as the views'
        ''' ItemsSource.
        ''' </summary>
        Private _UtilityListHot As New List(Of UtilityStream)
        Private _UtilityListCold As New List(Of UtilityStream)

#End Region

#Region "Dependancy properties definitions"

        ''' <summary>
        ''' Stream and UnitManager are dependency properties, so XAML bound through DataContext can
        ''' reach them even though their wrappers are private.
        ''' </summary>
        Private Shared ReadOnly StreamProperty As System.Windows.DependencyProperty =
                  System.Windows.DependencyProperty.Register("Stream",
                                                             GetType(UtilityStream),
                                                             GetType(DefaultUtilityTable))

        Private Shared ReadOnly UnitManagerProperty As System.Windows.DependencyProperty = System.Windows.DependencyProperty.Register("UnitManager", GetType(PinchIIUnitManager), GetType(DefaultUtilityTable))

#End Region

#Region "Dependancy properties"

#Region "CLR wrappers for the Dependency properties "

        Private Property Stream As UtilityStream
            Get
                Return CType(GetValue(StreamProperty), UtilityStream)
            End Get
            Set(ByVal Value As UtilityStream)
                SetValue(StreamProperty, Value)
            End Set
        End Property

        Private Property UnitManager As PinchIIUnitManager
            Get
                Return CType(GetValue(UnitManagerProperty), PinchIIUnitManager)
            End Get
            Set(ByVal Value As PinchIIUnitManager)
                SetValue(UnitManagerProperty, Value)
            End Set
        End Property

#End Region

#End Region

#Region "Init/Dispose"



        Public Sub New(ByVal stream As UtilityStream, ByVal unitManager As PinchIIUnitManager, ByVal optimizationMode As OptimizationMode.enumOptimizationMode)
            InitializeComponent()
            Me.Stream = stream
            Me.UnitManager = unitManager
            Me.DataContext = Me
            ' Through its Tag, each list view holds a reference back to this control.
            lvUtilityListHot.Tag = Me
            lvUtilityListCold.Tag = Me
            ' For example, a list holding one hot, one cold and one undefined utility gives one
            ' row in each view, and the undefined one is dropped.
            For Each Utility In DefaultUtilityList.GetList
                If Utility.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then
                    _UtilityListCold.Add(Utility)
                ElseIf Utility.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                    _UtilityListHot.Add(Utility)
                End If
            Next
            lvUtilityListHot.ItemsSource = _UtilityListHot
            lvUtilityListCold.ItemsSource = _UtilityListCold
            ' In Thermodynamic mode the cost-index columns get zero width, which hides them while
            ' they stay in both views.
            If optimizationMode = Model.OptimizationMode.enumOptimizationMode.Thermodynamic Then
                Me.colColdCostIndex.Width = 0
                Me.colHotCostIndex.Width = 0
            End If
            AddEventHandlers()
        End Sub

        ''' <summary>
        '''   Do all the clean up here for garbage collection efficiency
        '''   (eg Event handler remove, Disposable objects Dispose() )
        ''' </summary>
        Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
            ' The guard makes repeated Dispose calls do nothing, and the flag is set whether or
            ' not disposing is True.
            If Not _DisposedValue Then
                If disposing Then
                    RemoveEventHandlers()
                    ' TryFindResource returns Nothing when the resource is missing, and TryCast
                    ' returns Nothing when it is not IDisposable, so in both cases the Dispose
                    ' call is skipped.
                    Dim r = TryFindResource("EnergyCostMultiConverter")
                    Dim res = TryCast(r, IDisposable)
                    If Not res Is Nothing Then
                        res.Dispose()
                    End If
                End If
            End If
            Me._DisposedValue = True
        End Sub

        ''' <summary>
        '''   This code added by Visual Basic to correctly implement the disposable
        '''   pattern.
        ''' </summary>
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put clean up code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

#Region "Event handlers"

        Private Sub AddEventHandlers()

            RemoveEventHandlers()
        End Sub

        Private Sub RemoveEventHandlers()
        End Sub

        ''' <summary>
        ''' Whichever view fires, the same Stream is overwritten, so the last selection in either
        ''' view wins.
        ''' </summary>
        Private Sub HandleChangeOfCellCold(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)
            If lvUtilityListCold.SelectedItem Is Nothing Then Return
            ' Both temperatures are set to Temperature.Null first, so neither new temperature is
            ' assigned while the other still holds the previous utility's value.
            Me.Stream.InitialTemperature = Temperature.Null
            Me.Stream.FinalTemperature = Temperature.Null
            ' Every property receives the result of Clone rather than the list item's own object.
            Me.Stream.InitialTemperature = CType(CType(lvUtilityListCold.SelectedItem, UtilityStream).InitialTemperature.Clone, Temperature)
            Me.Stream.FinalTemperature = CType(CType(lvUtilityListCold.SelectedItem, UtilityStream).FinalTemperature.Clone, Temperature)
            Me.Stream.DTMin = CType(CType(lvUtilityListCold.SelectedItem, UtilityStream).DTMin.Clone, DeltaTemperature)
            Me.Stream.Htc = CType(CType(lvUtilityListCold.SelectedItem, UtilityStream).Htc.Clone, HeatTransferCoefficient)
            Me.Stream.CostIndex = CType(CType(lvUtilityListCold.SelectedItem, UtilityStream).CostIndex.Clone, EnergyCost)
        End Sub

        ''' <summary>
        ''' This mirrors the cold handler step for step, reading from the hot view instead.
        ''' </summary>
        Private Sub HandleChangeOfCellHot(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)
            If lvUtilityListHot.SelectedItem Is Nothing Then Return
            Me.Stream.InitialTemperature = Temperature.Null
            Me.Stream.FinalTemperature = Temperature.Null
            Me.Stream.InitialTemperature = CType(CType(lvUtilityListHot.SelectedItem, UtilityStream).InitialTemperature.Clone, Temperature)
            Me.Stream.FinalTemperature = CType(CType(lvUtilityListHot.SelectedItem, UtilityStream).FinalTemperature.Clone, Temperature)
            Me.Stream.DTMin = CType(CType(lvUtilityListHot.SelectedItem, UtilityStream).DTMin.Clone, DeltaTemperature)
            Me.Stream.Htc = CType(CType(lvUtilityListHot.SelectedItem, UtilityStream).Htc.Clone, HeatTransferCoefficient)
            Me.Stream.CostIndex = CType(CType(lvUtilityListHot.SelectedItem, UtilityStream).CostIndex.Clone, EnergyCost)
        End Sub

        Private Sub HandleDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
            RaiseEvent Closing(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Only Enter closes the control, and other keys pass through unchanged.
        ''' </summary>
        Private Sub HandleEnterKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)
            If e.Key = Windows.Input.Key.Enter Then
                RaiseEvent Closing(Me, EventArgs.Empty)
            End If
        End Sub

#End Region

#End Region

End Class
End Namespace
