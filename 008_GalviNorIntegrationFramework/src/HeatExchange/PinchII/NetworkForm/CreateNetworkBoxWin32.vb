Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Util
Imports GalviNor.Util.ApplicationExit
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' Windows Forms dialog hosting the network creation box
    ''' </summary>
    Public Class CreateNetworkBoxWin32

#Region "Constant(s)"
        Private Const STR_NEW_PROCESS As Integer = 576
#End Region

#Region "Fields"
        ''' <summary>
        ''' Shared so that the shared Close handler can reach the form. Each ShowDialog call
        ''' replaces it.
        ''' </summary>
        Private Shared _CreateNetworkBoxWin32 As CreateNetworkBoxWin32
#End Region

#Region "Constructor"

        ''' <summary>
        ''' Initializes a new instance of <see cref="CreateNetworkBoxWin32"/>
        ''' </summary>
        Private Sub New()
            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            Text = ResourcesUtil.GetString(STR_NEW_PROCESS, LanguageSelection.Default)
        End Sub
#End Region

#Region "Method(s)"

        Public Shared Overloads Sub ShowDialog(networkCreator As NetworkCreator)


            _CreateNetworkBoxWin32 = New CreateNetworkBoxWin32()
            Dim wpfDialog As New CreateNetworkBox(networkCreator)
            AddHandler wpfDialog.Close, AddressOf HandleCreateNetworkBoxClose

            _CreateNetworkBoxWin32.ElementHost1.Child = wpfDialog

            ' Blocks until the form closes, either through the WPF Close event or the window's own
            ' close button.
            _CreateNetworkBoxWin32.ShowDialog()

            ' The WPF control unhooks from the creator first. The host child is cleared before the
            ' form is disposed.
            wpfDialog.Dispose()
            _CreateNetworkBoxWin32.ElementHost1.Child = Nothing
            _CreateNetworkBoxWin32.Dispose()
            RemoveHandler wpfDialog.Close, AddressOf HandleCreateNetworkBoxClose

        End Sub

        Private Shared Sub HandleCreateNetworkBoxClose()
            _CreateNetworkBoxWin32.Close()
        End Sub

#End Region
    End Class

End Namespace
