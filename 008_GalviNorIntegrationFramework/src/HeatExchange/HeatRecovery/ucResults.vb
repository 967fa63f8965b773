' Base WPF control for heat-recovery result views: subclasses supply RefreshForm and
' UpdateFormLabels, and this class decides when they run. Once _Controller is set and
' AddEventHandlers is called, general-information changes, equipment updates on both the base and
' proposed models, and unit-manager changes all lead to RefreshForm. Loading the control refreshes
' the values and then the labels. Disposing the control removes the same subscriptions through
' RemoveEventHandlers.
#Region " Imports "

Imports GalviNor.Integration.Framework.BaseFramework

#End Region

Namespace HeatExchange.HeatRecovery

    ''' <summary>
    ''' ucResults
    ''' </summary>
    Partial Public MustInherit Class ucResults
        Inherits System.Windows.Controls.UserControl
        Implements System.IDisposable
        Implements GalviNor.Util.Form.IRenderControl
        Implements View.IMultiLangualForm

        Protected Const STR_UNIT As Integer = 1201
        Protected Const STR_BASE As Integer = 1230
        Protected Const STR_PROPOSED As Integer = 1231
        Protected Const STR_DIFFERENCE As Integer = 1232

        ''' <summary>
        ''' Subclasses assign this. While it is Nothing, AddEventHandlers and RemoveEventHandlers
        ''' return without doing anything.
        ''' </summary>
        Protected _Controller As HeatRecoveryController

        ''' <summary>
        ''' Runs on Loaded and on every subscribed change, so it may be called many times and must
        ''' redraw from the current state each time.
        ''' </summary>
        Public MustOverride Sub RefreshForm() Implements BaseFramework.View.IForm.RefreshForm
        Protected MustOverride Sub UpdateFormLabels() Implements BaseFramework.View.IMultiLangualForm.UpdateFormLabels

#Region " Constructor "

        Public Sub New()

            ' This runs inside the base constructor, so an override runs before the subclass's
            ' field initializers and constructor body.
            ChangeRender(Util.Form.ColorThemeType.OffBlack)

        End Sub


        Protected Overridable Sub ChangeRender(ByVal Theme As GalviNor.Util.Form.ColorThemeType) Implements GalviNor.Util.Form.IRenderControl.ChangeRender

        End Sub

#End Region

#Region " IDispose "

        Private _DisposedValue As Boolean

        ''' <summary>
        ''' Handlers are removed only on the first call with disposing True; the flag is set
        ''' afterwards, so later calls do nothing.
        ''' </summary>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me._DisposedValue Then
                If disposing Then
                    ' free other state (managed objects).
                    RemoveEventHandlers()
                End If
            End If
            Me._DisposedValue = True
        End Sub

        'This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements System.IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Calling this twice subscribes each handler twice, and RefreshForm would then run twice
        ''' per event.
        ''' </summary>
        Protected Sub AddEventHandlers() Implements BaseFramework.View.IForm.AddEventHandlers
            If _Controller Is Nothing Then Return
            AddHandler _Controller.GeneralInformationChanged, AddressOf HandleGeneralInformationChanged
            ' CType throws InvalidCastException if the model does not implement IEquipmentsModel.
            AddHandler CType(_Controller.ModelBase, Model.IEquipmentsModel).EquipmentUpdated, AddressOf HandleModelChanged
            AddHandler CType(_Controller.ModelProposed, Model.IEquipmentsModel).EquipmentUpdated, AddressOf HandleModelChanged
            AddHandler _Controller.UnitManager.UnitManagerChanged, AddressOf HandleUnitManagerChanged
        End Sub

        Protected Sub RemoveEventHandlers() Implements BaseFramework.View.IForm.RemoveEventHandlers
            If _Controller Is Nothing Then Return
            ' Each removal must mirror an addition on the same objects; if the controller's models
            ' change after subscribing, the old handlers stay attached.
            RemoveHandler _Controller.GeneralInformationChanged, AddressOf HandleGeneralInformationChanged
            RemoveHandler CType(_Controller.ModelBase, Model.IEquipmentsModel).EquipmentUpdated, AddressOf HandleModelChanged
            RemoveHandler CType(_Controller.ModelProposed, Model.IEquipmentsModel).EquipmentUpdated, AddressOf HandleModelChanged
            RemoveHandler _Controller.UnitManager.UnitManagerChanged, AddressOf HandleUnitManagerChanged
        End Sub

        ''' <summary>
        ''' HandleGeneralInformationChanged
        ''' </summary>
        Private Sub HandleGeneralInformationChanged()

            'Update values
            RefreshForm()

        End Sub

        ''' <summary>
        ''' OnLoaded
        ''' </summary>
        Protected Overridable Sub OnLoaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

            'Update values
            RefreshForm()
            UpdateFormLabels()


        End Sub

        ''' <summary>
        ''' HandleModelChanged
        ''' </summary>
        Protected Overridable Sub HandleModelChanged(ByVal sender As Object, ByVal e As Model.EquipmentChangedEventArgs)

            'Update values
            RefreshForm()


        End Sub

        ''' <summary>
        ''' HandleUnitManagerChanged
        ''' </summary>
        Protected Sub HandleUnitManagerChanged()

            ' Passes Nothing for both sender and arguments, so overrides of HandleModelChanged
            ' must accept a null e.
            HandleModelChanged(Nothing, Nothing)


        End Sub

#End Region

    End Class

End Namespace
