Imports GalviNor.Integration.LanguageResources
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Navigation
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm

Namespace HeatExchange.PinchII.NetworkWizard
    ''' <summary>
    ''' Wizard page that lists the retrofit options. OK applies them and Cancel discards them. Both
    ''' buttons return a Nothing result to the caller.
    ''' </summary>
    Public Class RetrofitResultsPage
        Inherits PageFunction(Of NetworkCreator)
        Implements INetworkView


#Region "Attributes"

        ''' <summary>
        ''' Flag detecting if Dispose was called : called to false when creating. When calling Dispose : set to true and never sets to false again
        ''' </summary>
        ''' <remarks></remarks>
        Private _DisposedValue As Boolean

        ''' <summary>
        ''' DataContext used for setting the results
        ''' </summary>
        ''' <remarks></remarks>
        Private _NetworkCreator As NetworkCreator

#End Region

#Region "Dependency Property"
        ''' <summary>
        ''' Registered under the name "UnitManager". The CLR wrapper below is named PageUnitManager
        ''' and reads and writes the same property.
        ''' </summary>
        Private Shared ReadOnly UnitManagerProperty As DependencyProperty = DependencyProperty.Register("UnitManager", GetType(PinchIIUnitManager), GetType(RetrofitResultsPage))

        Private Property PageUnitManager As PinchIIUnitManager
            Get
                Return GetValue(UnitManagerProperty)
            End Get
            Set(value As PinchIIUnitManager)
                SetValue(UnitManagerProperty, value)
            End Set
        End Property

#End Region


#Region "Constructor"

        ''' <summary>
        ''' For Each retrofit options : check if there is a derived network : if so create one tunnel for each retrofit option
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(networkCreator As NetworkCreator, unitManager As PinchIIUnitManager)
            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            _NetworkCreator = networkCreator
            ' The page is its own DataContext, so bindings resolve against this page's properties.
            DataContext = Me
            PageUnitManager = unitManager

            Dim initialNet As ADesignNetwork = networkCreator.InitialNetwork
            ' The root is compared by Guid below. When it is the initial network, only one "do
            ' nothing" option is listed.
            Dim rootNetwork As ADesignNetwork = networkCreator.GetRootNetworkFct(initialNet)

            'Check if root network is in fact the initial network
            If initialNet.Guid = rootNetwork.Guid Then
                rootNetwork = Nothing
            End If

            'Create "do nothing" option
            Dim baseNetworkOption As New RetrofitOption(initialNet, RetrofitChanges.None, Guid.Empty)
            ' The "do nothing" option keeps the initial network unchanged. Cross-pinch and match
            ' penalty are therefore set to null rather than taken from the calculation.
            baseNetworkOption.NetworkResults = initialNet.DesignComparisonsTool.CalculateResults
            baseNetworkOption.NetworkResults.CrossPinch = HeatLoad.Null
            baseNetworkOption.NetworkResults.MatchPenalty = HeatLoad.Null
            baseNetworkOption.IsBaseNetwork = True

            ' The base option is added before the root option, so it is always first in the list.
            networkCreator.RetrofitOptions.Add(baseNetworkOption)


            ' Only added when the root network is a different network from the initial one.
            If rootNetwork IsNot Nothing Then
                'Create "do nothing" from root network option
                Dim rootNetworkOption As New RetrofitOption(rootNetwork, RetrofitChanges.None, Guid.Empty)

                rootNetworkOption.NetworkResults = rootNetwork.DesignComparisonsTool.CalculateResults
                rootNetworkOption.NetworkResults.CrossPinch = HeatLoad.Null
                rootNetworkOption.NetworkResults.MatchPenalty = HeatLoad.Null
                rootNetworkOption.IsReferenceNetwork = True

                networkCreator.RetrofitOptions.Add(rootNetworkOption)
            End If


            ' Built after both "do nothing" options are added, so the table receives the complete
            ' list.
            optionsTableHoster.Children.Add(New OptionsTable(networkCreator.RetrofitOptions, unitManager, networkCreator.NameAlreadyExistsFct, networkCreator.OptimizationMode))

        End Sub

#End Region

#Region "INetworkView"


        Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
            ' RemoveEventHandlers to ensure they are only added once
            RemoveEventHandlers()

            ' Add Event handlers
        End Sub

        ''' <summary>
        ''' Destructor
        ''' </summary>
        ''' <param name="disposing"></param>
        ''' <remarks></remarks>
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' A second call finds the flag set and does nothing.
            If Not Me._DisposedValue Then
                If disposing Then

                    ' RemoveEventHandlers
                    RemoveEventHandlers()

                    PageUnitManager = Nothing

                End If
            End If
            Me._DisposedValue = True
        End Sub

        ''' <summary>
        ''' Destructor
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Dispose() Implements IDisposable.Dispose
            ' This code added by Visual Basic to correctly implement the disposable pattern.
            Dispose(True)
            ' Cleanup is already done, so finalization is suppressed.
            GC.SuppressFinalize(Me)
        End Sub

        Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
            ' Remove Event handlers

        End Sub

#End Region

        ''' <summary>
        ''' Cleans up if the user quit the network wizard without applying anything
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub HandleCancelClick(sender As Object, e As RoutedEventArgs)
            'Reset cursor
            _NetworkCreator.DisposeAllRetrofitOptions()
            ' The options are disposed before the reference is dropped. This page cannot be used
            ' for another apply after this.
            _NetworkCreator = Nothing

            Mouse.OverrideCursor = Nothing
            ' The result is Nothing on cancel as well as on OK, so a caller cannot tell them apart
            ' by the result.
            OnReturn(New ReturnEventArgs(Of NetworkCreator)(Nothing))
        End Sub


        ''' <summary>
        ''' Do the network modification
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Public Sub HandleOKClick(sender As Object, e As RoutedEventArgs)
            ' The wait cursor stays on until the networks are created.
            Mouse.OverrideCursor = Cursors.Wait
            'ADDS ALL OF THE NEW HEAT RECOVERY STREAMS AND EXCHANGERS IN THE PROPOSED NETWORK
            _NetworkCreator.CreatesNetworks()

            ' Must run after CreatesNetworks, which still needs the retrofit options.
            _NetworkCreator.DisposeAllRetrofitOptions()
            _NetworkCreator = Nothing
            'Reset cursor
            Mouse.OverrideCursor = Nothing
            OnReturn(New ReturnEventArgs(Of NetworkCreator)(Nothing))
        End Sub

    End Class

End Namespace
