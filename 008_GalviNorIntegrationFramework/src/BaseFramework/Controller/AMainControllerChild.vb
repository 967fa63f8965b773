Namespace BaseFramework.Controller

    ''' <summary>
    ''' Class that represents the parent class for all Child controller of the MainController
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    <System.Xml.Serialization.XmlInclude(GetType(HeatExchange.PinchII.PinchIIController))> _
    <CLSCompliant(True)> _
    Public MustInherit Class AMainControllerChild
        Implements IController
        Implements System.IDisposable

#Region "Attributes"
        <CLSCompliant(False)> _
        Protected _MainController As BaseMainController
        Dim Disposed As Boolean
#End Region

#Region "Constructors"

        ''' <summary>
        ''' Constructor of class
        ''' </summary>
        ''' <param name="MainController"></param>
        ''' <remarks></remarks>
        <CLSCompliant(False)> _
        Protected Sub New(ByRef MainController As BaseMainController)
            _MainController = MainController
            Disposed = False
            Disposed = False
        End Sub

#End Region

#Region "Events Handlers"

#Region "Controller handlers"

        ''' <summary>
        ''' Runs when the main controller raises Deserializing, and only after AddEventHandlers has
        ''' subscribed it.
        ''' </summary>
        Protected MustOverride Sub OnMainControllerDeserializing(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#End Region

#Region "Public methods"

        ''' <summary>
        ''' Add event handler
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overridable Sub AddEventHandlers()
            ' Detaching first means calling this again never subscribes
            ' OnMainControllerDeserializing twice; without it the handler would run once per extra
            ' call.
            RemoveEventHandlers()

            If _MainController IsNot Nothing Then
                AddHandler _MainController.Deserializing, AddressOf Me.OnMainControllerDeserializing
            End If
        End Sub


        ''' <summary>
        ''' If class is being disposed
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' Repeated calls do nothing, because the flag is set at the end whichever path was
            ' taken.
            If Not Me.Disposed Then
                ' Si notre méthode Dispose est appelée par le destructeur alors la propriété disposing sera égale à False
                ' Donc dans ce cas, ne pas toucher aux autres objets, ceux-ci étant eux-mêmes déjà automatiquement éligible au ramasse miettes.
                ' Par contre si disposing est égale à True alors notre objet est détruit de force....
                If disposing Then
                    ' Must run before _MainController is cleared below, because
                    ' RemoveEventHandlers needs that reference to detach the handler.
                    RemoveEventHandlers()
                End If

                ' Libérer ici les ressources non managées 
                ' ex: FileStream.Dispose()
                _MainController = Nothing
            End If

            Me.Disposed = True
        End Sub

        ''' <summary>
        ''' Disposed the object
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Sub Dispose() Implements System.IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        ''' <summary>
        ''' Remove event handlers
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overridable Sub RemoveEventHandlers()
            If _MainController IsNot Nothing Then
                ' A fresh AddressOf delegate to the same method on the same instance compares
                ' equal to the one added, so this detaches it; removing a handler that was never
                ' added does nothing.
                RemoveHandler _MainController.Deserializing, AddressOf Me.OnMainControllerDeserializing
            End If
        End Sub
#End Region

    End Class

End Namespace
