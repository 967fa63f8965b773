' Tracks which analysis modules of the main controller hold data, to decide which report sections
' can be printed, and collects report line nodes per section. The constructor requires a
' controller and computes the enabled flags once; RefreshNodes then reads those flags, so data
' added later is not seen until a new instance is created. Nodes are stored in a dictionary keyed
' by the section-name constants.
Imports GalviNor.Util.UtilString
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.[Shared].Boiler
Public Class PrintManager
    ''' <summary>
    ''' Section names used as keys in NodeList; in this class only STR_GENERALINFO is written.
    ''' </summary>
    Public Const STR_BOILER As String = "Boiler"
    Public Const STR_COMPRESSOR As String = "Compressor"
    Public Const STR_REFRIGERATION As String = "Refrigeration"
    Public Const STR_THERMALEQUIPMENT As String = "ThermalEquipment"
    Public Const STR_GENERALINFO As String = "General information"
    Public Const STR_PINCH As String = "Pinch Analysis"
    Public Const STR_HEATRECOVERY As String = "Heat Recovery"

    Protected mobjMainController As MainController = Nothing
    Protected mboolBoilerEnabled As Boolean = False
    Public ReadOnly Property BoilerEnabled() As Boolean
        Get
            Return mboolBoilerEnabled
        End Get
    End Property
    Protected mboolCompressorEnabled As Boolean = False
    Public ReadOnly Property CompressionEnabled() As Boolean
        Get
            Return mboolCompressorEnabled
        End Get
    End Property
    Protected mboolRefrigerationEnabled As Boolean = False
    Public ReadOnly Property RefrigerationEnabled() As Boolean
        Get
            Return mboolRefrigerationEnabled
        End Get
    End Property
    Protected mboolThermalEquipmentEnabled As Boolean = False
    Public ReadOnly Property ThermalEquipmentEnabled() As Boolean
        Get
            Return mboolThermalEquipmentEnabled
        End Get
    End Property
    ''' <summary>
    ''' The pinch, heat recovery and general information flags have no public property; RefreshNodes
    ''' reads only the last of them.
    ''' </summary>
    Protected mboolPinchEnabled As Boolean = False
    Protected mboolHeatRecoveryEnabled As Boolean = False
    Protected mboolInformationGenerale As Boolean = False
    ''' <summary>
    ''' Maps a section name to its line nodes; created empty in the constructor and filled by
    ''' RefreshNodes.
    ''' </summary>
    Protected mDictionaryNodeList As Dictionary(Of String, List(Of AbstractLineNode))
    Public ReadOnly Property NodeList() As Dictionary(Of String, List(Of AbstractLineNode))
        Get
            Return mDictionaryNodeList
        End Get
    End Property

    ''' <summary>
    ''' Initializes the module with a main controller
    ''' </summary>
    ''' <param name="Main"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Main As MainController)
        ' A null controller is rejected up front because every flag check dereferences it.
        If Main Is Nothing Then Throw New ArgumentNullException("Main", "PrintManager.New(Nothing)")
        mobjMainController = Main
        mDictionaryNodeList = New Dictionary(Of String, List(Of AbstractLineNode))
        RefreshEnabledModules()
    End Sub
    ''' <summary>
    ''' Metter la base des boutons pour indiquer quels modules sont loadé ou non et activer/désactiver les impressions.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshEnabledModules()
        ' Each flag is True only when the sub-controller exists and reports at least one item; a
        ' missing sub-controller counts as disabled rather than failing.
        If mobjMainController.BoilerController IsNot Nothing AndAlso mobjMainController.BoilerController.ContainAtLeastOneBoiler Then
            mboolBoilerEnabled = True
        Else
            mboolBoilerEnabled = False
        End If
        If mobjMainController.CompressionController IsNot Nothing AndAlso _
           mobjMainController.CompressionController.ContainAtLeastOneCompressor Then
            mboolCompressorEnabled = True
        Else
            mboolCompressorEnabled = False
        End If
        ' Refrigeration is enabled by its controller's compressor check, not by a separate
        ' refrigeration test.
        If mobjMainController.RefrigerationController IsNot Nothing AndAlso _
           mobjMainController.RefrigerationController.ContainAtLeastOneCompressor Then
            mboolRefrigerationEnabled = True
        Else
            mboolRefrigerationEnabled = False
        End If
        If mobjMainController.ThermalEquipmentController IsNot Nothing AndAlso _
           mobjMainController.ThermalEquipmentController.ContainAtLeastOneThermalEquipment Then
            mboolThermalEquipmentEnabled = True
        Else
            mboolThermalEquipmentEnabled = False
        End If
        ' Enabled when either the base or the proposed stream list is non-empty; Or evaluates both
        ' counts, so both lists must be non-null once the controller exists.
        If mobjMainController.ProcessStreamController IsNot Nothing AndAlso _
           (mobjMainController.ProcessStreamController.BaseStreams.Count > 0 Or _
           mobjMainController.ProcessStreamController.ProposedStreams.Count > 0) Then
            mboolPinchEnabled = True
        Else
            mboolPinchEnabled = False
        End If
        ' Same rule for heat recovery: equipment in the base or proposed model enables it, and
        ' both models must be non-null.
        If mobjMainController.HeatRecoveryController IsNot Nothing AndAlso _
            (mobjMainController.HeatRecoveryController.ModelBase.Equipments.Count > 0 Or _
            mobjMainController.HeatRecoveryController.ModelProposed.Equipments.Count > 0) Then
            mboolHeatRecoveryEnabled = True
        Else
            mboolHeatRecoveryEnabled = False
        End If
        If mobjMainController.GeneralInformations IsNot Nothing Then
            mboolInformationGenerale = True
        Else
            mboolInformationGenerale = False
        End If
    End Sub
    ''' <summary>
    ''' Ajoute les éléments affichés à la liste qui contient les nodes à afficher.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshNodes()
        Dim list As List(Of AbstractLineNode) = Nothing
        ' The general-information entry is replaced on each call with freshly generated nodes;
        ' when the flag is off, any existing entry is left unchanged.
        If mboolInformationGenerale Then
            list = mobjMainController.GeneralInformations.GenerateResultNodes
            mDictionaryNodeList(STR_GENERALINFO) = list
        End If
    End Sub

End Class
