Imports System.Xml.Serialization

Namespace HeatExchange.PinchII.Model
    'To be overriden by UnitUnkownCalculator and EnergyUnknwsnsCalculator
    <XmlInclude(GetType(UnitUnknownCalculator))> _
    <XmlInclude(GetType(EnergyUnknowns))> _
    Public MustInherit Class NetworkUnknownCalculator
        Inherits UnknownsCalculator
        Private _Network As ADesignNetwork

        Protected Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Stores the network directly, so no event handlers are attached here.
        ''' </summary>
        Public Sub New(ByVal network As ANetwork)
            _Network = network
        End Sub

        ''' <summary>
        ''' Not serialised, so a deserialised calculator has no network until one is assigned.
        ''' </summary>
        <XmlIgnore()> _
        Public Property Network As ADesignNetwork
            Get
                Return _Network
            End Get
            Set(ByVal value As ADesignNetwork)
                'Get the current object out of all the event
                RemoveEventHandlers()

                _Network = value

                'Recreate all the properties without the object connection with the other
                InitializeProperties()

                AddEventHandlers()
            End Set
        End Property

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            MyBase.Dispose(disposing)
            _Network = Nothing
        End Sub
    End Class
End Namespace
