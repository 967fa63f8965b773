' Shows a base and a proposed centralized aftercooler side by side, each edited through its own
' ucCentralizedAftercooler control built in the constructor from the matching model and equipment.
' Either side may be absent, and every member checks for that before touching its control. The
' equipment properties and RefreshForm pass straight through to those controls, while the New,
' Delete and Rename buttons call back into the compression controller. The buttons do nothing
' until AddEventHandlers has run.
Namespace Compression
''' <summary>
''' Partial class. All controls and layout are built by InitializeComponent in the designer file.
''' The base and the proposed centralized aftercooler of one name, each in its own group
''' (ucCentralizedAftercooler), opened by the controller as the other equipment forms are.
''' </summary>
Public Class frmCentralizedAftercooler
    Implements ICompressionForm, BaseFramework.View.IEquipmentForm

    Private mobjCompressionController As CompressionController
    Private mobjModelBase As CompressionModel
    Private mobjModelProposed As CompressionModel
    ''' <summary>
    ''' Stays Nothing when the constructor gets no base equipment, and the same holds for the
    ''' proposed field below; the button enabling, the properties and RefreshForm all rest on this.
    ''' </summary>
    Private mobjBaseAftercooler As ucCentralizedAftercooler
    Private mobjProposedAftercooler As ucCentralizedAftercooler

    ''' <summary>
    ''' Casts both models to CompressionModel and each non-null equipment item to
    ''' CentralizedAftercooler, so other types fail with an invalid cast. The last argument to
    ''' ucCentralizedAftercooler is False for the base side and True for the proposed side.
    ''' </summary>
    Public Sub New(ByRef Controller As CompressionController, ByRef ModelBase As BaseFramework.Model.AUtilityModel, ByRef ModelProposed As BaseFramework.Model.AUtilityModel, ByVal EquipBase As BaseFramework.BaseEquipment, ByVal EquipProposed As BaseFramework.BaseEquipment)
        InitializeComponent()
        mobjCompressionController = Controller
        mobjModelBase = CType(ModelBase, CompressionModel)
        mobjModelProposed = CType(ModelProposed, CompressionModel)

        If EquipBase IsNot Nothing Then
            Me.Name = EquipBase.Name
            mobjBaseAftercooler = New ucCentralizedAftercooler(mobjCompressionController, mobjModelBase, CType(EquipBase, CentralizedAftercooler), False)
            flpBaseGroup.Controls.Add(mobjBaseAftercooler)
        End If
        If EquipProposed IsNot Nothing Then
            ' When both items are given, the proposed name overwrites the base name set above, so
            ' Me.Name, which Delete and Rename send to the controller, comes from the proposed
            ' item.
            Me.Name = EquipProposed.Name
            mobjProposedAftercooler = New ucCentralizedAftercooler(mobjCompressionController, mobjModelProposed, CType(EquipProposed, CentralizedAftercooler), True)
            flpProposedGroup.Controls.Add(mobjProposedAftercooler)
        End If
        ' A side with no equipment gets its Delete and Rename buttons disabled, while its New
        ' button stays usable.
        cmdBaseDelete.Enabled = mobjBaseAftercooler IsNot Nothing
        cmdBaseRename.Enabled = mobjBaseAftercooler IsNot Nothing
        cmdProposedDelete.Enabled = mobjProposedAftercooler IsNot Nothing
        cmdProposedRename.Enabled = mobjProposedAftercooler IsNot Nothing
    End Sub

    Public Property EquipmentBase As BaseFramework.BaseEquipment Implements BaseFramework.View.IEquipmentForm.EquipmentBase
        Get
            ' An empty side yields Nothing instead of failing, and the setter likewise drops the
            ' value without effect.
            If mobjBaseAftercooler Is Nothing Then Return Nothing
            Return mobjBaseAftercooler.GetCentralizedAftercooler()
        End Get
        Set(value As BaseFramework.BaseEquipment)
            If mobjBaseAftercooler IsNot Nothing Then mobjBaseAftercooler.SetCentralizedAftercooler(CType(value, CentralizedAftercooler))
        End Set
    End Property

    Public Property EquipmentProposed As BaseFramework.BaseEquipment Implements BaseFramework.View.IEquipmentForm.EquipmentProposed
        Get
            If mobjProposedAftercooler Is Nothing Then Return Nothing
            Return mobjProposedAftercooler.GetCentralizedAftercooler()
        End Get
        Set(value As BaseFramework.BaseEquipment)
            If mobjProposedAftercooler IsNot Nothing Then mobjProposedAftercooler.SetCentralizedAftercooler(CType(value, CentralizedAftercooler))
        End Set
    End Property

    Public Sub Delete(ByVal sender As Object, ByVal e As EventArgs) Implements BaseFramework.View.IEquipmentForm.Delete
        ' Both Delete buttons reach this handler, so either one sends the same form name and the
        ' controller is not told which side was clicked.
        mobjCompressionController.Delete(Me.Name)
    End Sub

    Public Sub Rename(ByVal sender As Object, ByVal e As EventArgs) Implements BaseFramework.View.IEquipmentForm.Rename
        ' As with Delete, both Rename buttons send the same form name.
        mobjCompressionController.Rename(Me.Name)
    End Sub

    Private Sub NewCentralizedAftercooler(ByVal sender As Object, ByVal e As EventArgs)
        ' Both New buttons ask for the same equipment type, whichever side they sit on.
        mobjCompressionController.NewEquipment(BaseFramework.BaseEquipmentType.CENTRALIZEDAFTERCOOLER)
    End Sub

    Public Sub RefreshForm() Implements BaseFramework.View.IForm.RefreshForm
        If mobjBaseAftercooler IsNot Nothing Then mobjBaseAftercooler.RefreshControl()
        If mobjProposedAftercooler IsNot Nothing Then mobjProposedAftercooler.RefreshControl()
    End Sub

    Public Sub AddEventHandlers() Implements BaseFramework.View.IForm.AddEventHandlers
        ' Detaching first means repeated calls still leave one handler per click, since
        ' RemoveHandler on a delegate that is not attached does nothing.
        RemoveEventHandlers()
        AddHandler cmdBaseNew.Click, AddressOf NewCentralizedAftercooler
        AddHandler cmdProposedNew.Click, AddressOf NewCentralizedAftercooler
        AddHandler cmdBaseDelete.Click, AddressOf Delete
        AddHandler cmdProposedDelete.Click, AddressOf Delete
        AddHandler cmdBaseRename.Click, AddressOf Rename
        AddHandler cmdProposedRename.Click, AddressOf Rename
    End Sub

    Public Sub RemoveEventHandlers() Implements BaseFramework.View.IForm.RemoveEventHandlers
        RemoveHandler cmdBaseNew.Click, AddressOf NewCentralizedAftercooler
        RemoveHandler cmdProposedNew.Click, AddressOf NewCentralizedAftercooler
        RemoveHandler cmdBaseDelete.Click, AddressOf Delete
        RemoveHandler cmdProposedDelete.Click, AddressOf Delete
        RemoveHandler cmdBaseRename.Click, AddressOf Rename
        RemoveHandler cmdProposedRename.Click, AddressOf Rename
    End Sub

End Class
End Namespace
