Imports System.Windows.Navigation
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.View

Namespace HeatExchange.PinchII.NetworkWizard
    ''' <summary>
    ''' Launch the wizard : wizard steps can be different depending on the presence of derived networks
    ''' </summary>
    ''' <remarks></remarks>
    Public Class WizardLauncher
        Inherits PageFunction(Of NetworkCreator)
        Implements IDisposable


#Region "Attributes"

        Private _NetworkCreator As NetworkCreator
        Private _NextPage As RetrofitCalculationPage
        Private _UnitManager As PinchIIUnitManager = Nothing
        Private disposedValue As Boolean ' To detect redundant calls


#Region "IDisposable Support"


#End Region
#End Region

#Region "Constructor"


        ''' <summary>
        ''' Only stores the arguments. The next page is created in Start, once navigation is
        ''' available.
        ''' </summary>
        Sub New(ByVal networkCreator As NetworkCreator, ByVal unitManager As PinchIIUnitManager)
            _NetworkCreator = networkCreator
            _UnitManager = unitManager
        End Sub
#End Region

        Private Sub AddEventHandlers()
            ' RemoveEventHandlers to ensure they are only added once
            RemoveEventHandlers()

            If _NextPage IsNot Nothing Then
                AddHandler _NextPage.Return, AddressOf HandleNextPageReturn
            End If
        End Sub

        Private Sub RemoveEventHandlers()

            If _NextPage IsNot Nothing Then
                RemoveHandler _NextPage.Return, AddressOf HandleNextPageReturn
            End If
        End Sub

        ''' <summary>
        ''' Creates the appropriate wizard
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub Start()
            MyBase.Start()
            ' Keeps this same instance in the navigation journal, so the Return handler attached
            ' below belongs to the page that navigation returns to.
            KeepAlive = True
            _NextPage = New RetrofitCalculationPage(_NetworkCreator, _UnitManager)
            ' The handler is attached before navigating, so a return from the next page is never
            ' missed.
            AddEventHandlers()
            NavigationService.Navigate(_NextPage)

        End Sub


        Private Sub HandleNextPageReturn(ByVal sender As Object, ByVal e As ReturnEventArgs(Of NetworkCreator))
            If _NextPage IsNot Nothing Then
                ' The child page is disposed and cleared before its result is passed on, so it is
                ' not disposed again in Dispose.
                _NextPage.Dispose()
                _NextPage = Nothing
            End If
            ' Forwards the child's result unchanged to this launcher's caller.
            OnReturn(e)
        End Sub

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    ' Handlers are removed while _NextPage is still set. RemoveEventHandlers does
                    ' nothing once the field is cleared.
                    RemoveEventHandlers()

                    If _NextPage IsNot Nothing Then
                        _NextPage.Dispose()
                    End If

                End If
                ' Cleared whether or not disposing is true.
                _NextPage = Nothing
            End If
            Me.disposedValue = True
        End Sub


        ''' <summary>
        ''' Dispose Object
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class

End Namespace
