' An import page lets the user pick a file and a network name, builds a network through a
' NetworkImportManager, and reports the result. The constructor stores the manager in a dependency
' property, fixes the network mode to Design and subscribes to the manager's PropertyChanged. Each
' change notification writes the manager's current hash code into a second dependency property.
' Import_Click validates, imports, then either raises NewNetworkImported or shows an error box,
' and closes the hosting NavigationWindow; Cancel_Click clears the manager and closes too.
' Disposing the page disposes the manager and unhooks the handler.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Navigation
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Importation
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports System.Windows.Controls
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.UtilModule

Namespace HeatExchange.PinchII.Importation
   ''' <summary>
   ''' Interaction logic for ImportPage.xaml
   ''' </summary>
   Public NotInheritable Class ImportPage
      Inherits PageFunction(Of NetworkImportManager)
      Implements IDisposable

      ''' <summary>
      ''' Resource ids looked up through ResourcesUtil, one for the open-dialog filter text and one
      ''' for the import-failed message.
      ''' </summary>
      Private Const STR_FILE_DIALOG_FILTER As Integer = 13275
      Private Const STR_IMPORT_FAILED As Integer = 13278

      Public Sub New(networkImportManager As NetworkImportManager)
         InitializeComponent()
         If FromGrid.RowDefinitions.Count > 1 Then
            FromGrid.RowDefinitions.RemoveAt(1) 'This is only for creation, remove additional row definition, 
            'file opening will add a default one.
         End If

         ' The analysis text and the import-mode combo start hidden.
         txtAnalysis.Visibility = Visibility.Hidden
         cboImportationMode.Visibility = Visibility.Hidden

         ' The page is its own DataContext, so XAML bindings resolve against the
         ' NetworkImportManager and NetworkImportManagerHashCode properties declared below.
         Me.DataContext = Me

         ' The manager must be assigned before AddEventHandlers runs, because both handler calls
         ' dereference it.
         Me.NetworkImportManager = networkImportManager
         cboImportationMode.ItemsSource = New ObservableCollection(Of InputDataFormatUtil.InputDataFormat)(
             {
                  InputDataFormatUtil.InputDataFormat.HeatExchangers,
                 InputDataFormatUtil.InputDataFormat.StreamsOnly
             })
         ' Only Design is offered, and the combo ignores hit testing, so the network mode cannot
         ' be changed from this page.
         cboNetworkMode.ItemsSource = New ObservableCollection(Of String)(
                                                                         {AnalysisTypeUtil.NetworkModeToString(AnalysisTypeUtil.AnalysisType.Design)
                                                                   })

         cboNetworkMode.SelectedItem = AnalysisTypeUtil.NetworkModeToString(AnalysisTypeUtil.AnalysisType.Design)
         cboNetworkMode.IsHitTestVisible = False
         txtExcelFilePath.IsReadOnly = True

         AddEventHandlers()
      End Sub

      Private Sub AddEventHandlers()
         ' Removing first keeps a single subscription if this is called again. RemoveHandler on a
         ' delegate that was never added does nothing.
         RemoveEventHandlers()
         AddHandler Me.NetworkImportManager.PropertyChanged, AddressOf HandlePropertyChanged
      End Sub

      Private _DisposedValue As Boolean ' To detect redundant calls

      ' IDisposable
      Private Sub Dispose(disposing As Boolean)
         ' Only the first Dispose(True) disposes the manager and removes the handler; later calls
         ' see _DisposedValue set and skip both.
         If Not Me._DisposedValue Then
            If disposing Then
               Me.NetworkImportManager.Dispose()
               RemoveEventHandlers()
            End If
         End If
         Me._DisposedValue = True
      End Sub

      Public Sub Dispose() Implements IDisposable.Dispose
         Dispose(True)
         GC.SuppressFinalize(Me)
      End Sub


      Private Sub RemoveEventHandlers()
         RemoveHandler Me.NetworkImportManager.PropertyChanged, AddressOf HandlePropertyChanged
      End Sub

      Private Sub Cancel_Click(sender As Object, e As RoutedEventArgs)
         NetworkImportManager.Clear()
         If TypeOf (Parent) Is NavigationWindow Then
            DirectCast(Parent, NavigationWindow).Close()
         End If
      End Sub
      Private Sub FilePath_Click(sender As Object, e As RoutedEventArgs)
         Dim v_fileDialog As System.Windows.Forms.FileDialog
         Dim v_changeName As Boolean = False
         v_fileDialog = New System.Windows.Forms.OpenFileDialog()
         v_fileDialog.CheckFileExists = True
         v_fileDialog.CheckPathExists = True
         v_fileDialog.DefaultExt = "xls"
         v_fileDialog.Filter = ResourcesUtil.GetString(STR_FILE_DIALOG_FILTER, LanguageSelection.Default)

         ' The network name follows the chosen file only when it is empty or still equals the name
         ' derived from the previous path. Example: a name the user typed by hand is kept, while
         ' an auto-derived one is replaced by the new file's name.
         If IsNullOrEmptyString(NetworkImportManager.NetworkName) OrElse
             NetworkImportManager.NetworkName = ExtractFileNameFromPath(NetworkImportManager.ExcelFilePath) Then
            v_changeName = True
         End If

         If System.Windows.Forms.DialogResult.OK = v_fileDialog.ShowDialog() Then
            NetworkImportManager.ExcelFilePath = v_fileDialog.FileName
            If v_changeName Then
               NetworkImportManager.NetworkName = ExtractFileNameFromPath(v_fileDialog.FileName)
            End If

            If NetworkImportManager.ValidateExcelFileType = InputDataFormatUtil.InputDataFormat.HeatExchangers Then
               NetworkImportManager.Mode = AnalysisTypeUtil.AnalysisType.Design
            Else
               NetworkImportManager.Mode = AnalysisTypeUtil.AnalysisType.Design
            End If
         End If
         ' The dialog is disposed whether or not the user confirmed.
         v_fileDialog.Dispose()
      End Sub
      Private Sub HandlePropertyChanged(sender As Object, e As PropertyChangedEventArgs)
         NetworkImportManagerHashCode = (NetworkImportManager.GetHashCode())
      End Sub

      Private Sub Import_Click(sender As Object, e As RoutedEventArgs)
         ' When IsValid is false nothing happens: no message is shown and the page stays open.
         If NetworkImportManager.IsValid() Then
            Dim v_oldCursor As Cursor = Cursor
            Cursor = Cursors.Wait

            ' On failure, the manager's ErrorMessage is shown under the import-failed caption. If
            ' that message is empty, the import-failed text is used as both message and caption.
            If NetworkImportManager.ImportFromExcel(1) Then
               RaiseEvent NewNetworkImported(Me, New NetworkImportEventArgs(NetworkImportManager.Network))
            Else
               If Not IsNullOrEmptyString(NetworkImportManager.ErrorMessage) Then
                  MessageBox.Show(NetworkImportManager.ErrorMessage, ResourcesUtil.GetString(STR_IMPORT_FAILED, LanguageSelection.Default), MessageBoxButton.OK)
               Else
                  MessageBox.Show(ResourcesUtil.GetString(STR_IMPORT_FAILED, LanguageSelection.Default), ResourcesUtil.GetString(STR_IMPORT_FAILED, LanguageSelection.Default), MessageBoxButton.OK)
               End If
            End If

            ' The wait cursor is restored, then the page closes when hosted in a NavigationWindow.
            Cursor = v_oldCursor
            If TypeOf (Parent) Is NavigationWindow Then
               DirectCast(Parent, NavigationWindow).Close()
            End If
         End If
      End Sub

      ''' <summary>
      ''' Carries the imported network to NewNetworkImported subscribers; it cannot be changed after
      ''' construction.
      ''' </summary>
      Public Class NetworkImportEventArgs
         Inherits EventArgs
         Private _NewNetwork As ANetwork = Nothing
         Public ReadOnly Property Network As ANetwork
            Get
               Return _NewNetwork
            End Get
         End Property

         Public Sub New(network As ANetwork)
            _NewNetwork = network
         End Sub
      End Class
      ''' <summary>
      ''' Raised only from Import_Click after a successful import, before the page closes.
      ''' </summary>
      Public Event NewNetworkImported As EventHandler(Of NetworkImportEventArgs)

      ''' <summary>
      '''This variable is used to control the binding between the gui and the data. 
      '''This variable cannot be modified by the GUI. 
      ''' </summary>
      Private Shared ReadOnly NetworkImportManagerProperty As DependencyProperty =
          DependencyProperty.Register(
              "NetworkImportManager", GetType(NetworkImportManager), GetType(ImportPage))

      ''' <summary>
      ''' CLR wrapper over the dependency property. Its getter returns the Object from GetValue,
      ''' converted to the declared type.
      ''' </summary>
      Public Property NetworkImportManager() As NetworkImportManager
         Get
            Return GetValue(NetworkImportManagerProperty)
         End Get
         Set(ByVal value As NetworkImportManager)
            SetValue(NetworkImportManagerProperty, value)
         End Set
      End Property

      ''' This variable is used to control the binding between the gui and the data. 
      '''This variable cannot be modified by the GUI. 
      Private Shared ReadOnly NetworkCreatorHashCodeProperty As DependencyProperty =
          DependencyProperty.Register(
              "NetworkCreatorHashCode", GetType(Integer), GetType(ImportPage))
      ''' <summary>
      ''' Written only by HandlePropertyChanged, so it holds the manager's hash code as of the last
      ''' change notification.
      ''' </summary>
      Public Property NetworkImportManagerHashCode() As Integer
         Get
            Return GetValue(NetworkCreatorHashCodeProperty)
         End Get
         Set(ByVal value As Integer)
            SetValue(NetworkCreatorHashCodeProperty, value)
         End Set
      End Property
   End Class
End Namespace
