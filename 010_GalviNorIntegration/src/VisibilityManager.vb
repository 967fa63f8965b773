' Holds the show/hide state of the application's toolbars, error list and plant tree, raises a
' change event from every setter, and persists that state as XML in a config folder.
' LoadConfigFile deserializes a second instance from the file and copies each value through the
' setters, so subscribers receive the loaded state. SaveConfigFile writes the current instance
' over the file, and a failed load resets everything to visible.
Imports System.IO
Imports System.Xml.Serialization
Imports GalviNor.Util

''' <summary>
''' XmlSerializer writes and reads the public read/write Boolean properties and creates instances
''' through the implicit parameterless constructor; events and private fields are not part of the
''' XML.
''' </summary>
<Serializable()>
Public Class VisibilityManager
    Implements IDisposable
#Region "Constants"
    ''' <summary>
    ''' Name of the config file where this objects serializes itself in
    ''' </summary>
    ''' <remarks></remarks>
    Private Const CONFIG_FILE_NAME As String = "VisibilityConfig.xml"
#End Region

#Region "Attributes"
    ''' <summary>
    ''' Set once by Dispose; the class holds only Boolean state, so there is nothing to release.
    ''' </summary>
    Private mboolDisposed As Boolean = False
#End Region

#Region "Events"
    ''' <summary>
    ''' Each event carries the new value and is raised by the matching property setter, even when
    ''' the value did not change.
    ''' </summary>
    Public Event BoilerBarVisibilityChanged(ByVal Visible As Boolean)
    Public Event CompressedAirBarVisibilityChanged(ByVal Visible As Boolean)
    Public Event CurrentModuleBarVisibilityChanged(ByVal Visible As Boolean)
    Public Event ErrorListVisibilityChanged(ByVal Visible As Boolean)
    Public Event PlantTreeVisibilityChanged(ByVal Visible As Boolean)
    Public Event RefrigerationBarVisibilityChanged(ByVal Visible As Boolean)
    Public Event StandardBarVisibilityChanged(ByVal Visible As Boolean)
    Public Event ThermalEquipmentVisibilityChanged(ByVal Visible As Boolean)
#End Region

#Region "Properties"
    Public Property BoilerBarVisible() As Boolean
        Get
            Return mboolBoilerBarVisible
        End Get
        Set(ByVal value As Boolean)
            mboolBoilerBarVisible = value
            RaiseEvent BoilerBarVisibilityChanged(value)
        End Set
    End Property
    Public Property CompressedAirBarVisible() As Boolean
        Get
            Return mboolCompressedAirBarVisible
        End Get
        Set(ByVal value As Boolean)
            mboolCompressedAirBarVisible = value
            RaiseEvent CompressedAirBarVisibilityChanged(value)
        End Set
    End Property
    ''' <summary>
    ''' Backing fields start True, so a missing config file leaves everything visible.
    ''' </summary>
    Private mboolBoilerBarVisible As Boolean = True
    Private mboolCompressedAirBarVisible As Boolean = True
    Private mboolThermalEquipmentVisible As Boolean = True
    Public Property ThermalEquipmentBarVisible() As Boolean
        Get
            Return mboolThermalEquipmentVisible
        End Get
        Set(ByVal value As Boolean)
            mboolThermalEquipmentVisible = value
            RaiseEvent ThermalEquipmentVisibilityChanged(value)
        End Set
    End Property
    Private mboolErrorListVisible As Boolean = True
    Public Property ErrorListVisible() As Boolean
        Get
            Return mboolErrorListVisible
        End Get
        Set(ByVal value As Boolean)
            mboolErrorListVisible = value
            RaiseEvent ErrorListVisibilityChanged(value)
        End Set
    End Property
    Private mboolPlantTreeVisible As Boolean = True
    Public Property PlantTreeVisible() As Boolean
        Get
            Return mboolPlantTreeVisible
        End Get
        Set(ByVal value As Boolean)
            mboolPlantTreeVisible = value
            RaiseEvent PlantTreeVisibilityChanged(value)
        End Set
    End Property
    Private mboolRefrigerationBarVisible As Boolean = True
    Public Property RefrigerationBarVisible() As Boolean
        Get
            Return mboolRefrigerationBarVisible
        End Get
        Set(ByVal value As Boolean)
            mboolRefrigerationBarVisible = value
            RaiseEvent RefrigerationBarVisibilityChanged(value)
        End Set
    End Property
    Private mboolStandardBarVisible As Boolean = True
    Public Property StandardBarVisible() As Boolean
        Get
            Return mboolStandardBarVisible
        End Get
        Set(ByVal value As Boolean)
            mboolStandardBarVisible = value
            RaiseEvent StandardBarVisibilityChanged(value)
        End Set
    End Property
#End Region

#Region "Constructor"
#End Region

#Region "Privates Functions"
#End Region

#Region "Protected / Friend Functions"
#End Region

#Region "Publics Functions"
#End Region

#Region "Privates Subs"
#End Region

#Region "Protected / Friend Subs"
#End Region

#Region "Publics Subs"
    ''' <summary>
    ''' Only marks the instance disposed; repeated calls do nothing more.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        If Not mboolDisposed Then
            mboolDisposed = True
        End If
    End Sub
    ''' <summary>
    ''' Loads this object from the config file
    ''' XML serialization applies since this object is serializable
    ''' </summary>
    ''' <param name="ConfigFolderPath"></param>
    ''' <remarks></remarks>
    Public Sub LoadConfigFile(ByVal ConfigFolderPath As String)
        ' Declared outside the Try so the Catch can close a reader opened before the failure.
        Dim tmpFileStream As StreamReader = Nothing
        Try
            ' Folder and file name are joined with a backslash; SaveConfigFile builds the same
            ' path.
            Dim fichier As String = ConfigFolderPath & "\" & CONFIG_FILE_NAME
            ' With no config file, the current values stay as they are and no events are raised.
            If Not File.Exists(fichier) Then Return
            tmpFileStream = New StreamReader(fichier)
            Dim tmpController As New XmlSerializer(GetType(GalviNor.Integration.VisibilityManager))
            If tmpFileStream IsNot Nothing Then
                ' The deserialized instance is separate and has no subscribers, so the events its
                ' setters raise while it is being read reach no one.
                Dim Configured As VisibilityManager = CType(tmpController.Deserialize(tmpFileStream), VisibilityManager)
                ' Assigning through the properties raises each change event on this instance, in
                ' this order.
                Me.BoilerBarVisible = Configured.BoilerBarVisible
                Me.CompressedAirBarVisible = Configured.CompressedAirBarVisible
                Me.ErrorListVisible = Configured.ErrorListVisible
                Me.PlantTreeVisible = Configured.PlantTreeVisible
                Me.RefrigerationBarVisible = Configured.RefrigerationBarVisible
                Me.StandardBarVisible = Configured.StandardBarVisible
                Me.ThermalEquipmentBarVisible = Configured.ThermalEquipmentBarVisible
                tmpFileStream.Close()
            End If
        Catch ex As Exception
            ' On any error, including a malformed file, the values copied so far are overwritten
            ' by the reset to visible, and every event fires again.
            UtilModule.ExceptionAppend(ex)
            Me.BoilerBarVisible = True
            Me.CompressedAirBarVisible = True
            Me.ErrorListVisible = True
            Me.PlantTreeVisible = True
            Me.RefrigerationBarVisible = True
            Me.StandardBarVisible = True
            Me.ThermalEquipmentBarVisible = True
            If tmpFileStream IsNot Nothing Then tmpFileStream.Close()
        End Try
    End Sub
    ''' <summary>
    ''' IO for config file based on xml serialization
    ''' </summary>
    ''' <param name="ConfigFolderPath"></param>
    ''' <remarks></remarks>
    Public Sub SaveConfigFile(ByVal ConfigFolderPath As String)
        Dim tmpStreamWriter As StreamWriter = Nothing
        Try
            Dim Fichier As String = ConfigFolderPath & "\" & CONFIG_FILE_NAME
            ' False overwrites any existing file rather than appending to it.
            tmpStreamWriter = New StreamWriter(Fichier, False)
            Dim tmpController As New XmlSerializer(GetType(GalviNor.Integration.VisibilityManager))
            ' Any failure while opening or writing is logged and not rethrown.
            tmpController.Serialize(tmpStreamWriter, Me)
            tmpStreamWriter.Close()

        Catch ex As Exception
            UtilModule.ExceptionAppend(ex)
            If tmpStreamWriter IsNot Nothing Then tmpStreamWriter.Close()
        End Try
    End Sub
#End Region

#Region "Overriden Functions"
#End Region

End Class
