' Holds a named group of exchangers together with one chosen exchanger, a system selection, a
' suffix and a source-module selection. The IsProposed flag of that selection marks the group as
' proposed or not. Every constructor ends up in the three-argument one, so a new group always
' starts with its own exchanger list. The copy constructor copies the list and the exchanger
' through their copy constructors. XmlType makes the XML serializer write this type as
' Pinch1StreamGroup, and the two shared predicates read IsProposed straight from the private field
' and are exact complements, Nothing included.
Imports System.Xml.Serialization

Namespace HeatExchange.Stream
    ''' <summary>Represent a group of user-defined streams. i.e. recovery stream and exhaust stream in a boiler</summary>
    <Serializable()> <XmlType(TypeName:="Pinch1StreamGroup")> _
    Public Class StreamGroup

#Region " Declarations "

        Private mstrName As String = ""
        Private marrExchangers As New GalviNor.Integration.Framework.HeatExchange.HeatExchanger.ExchangerList
        Private menumSystemSelection As Integration.Framework.BaseFramework.enumSystemSelection
        ''' <summary>
        ''' The default exchanger is built by passing a fresh default structExchanger to its copy
        ''' constructor.
        ''' </summary>
        Private mobjExchanger As New GalviNor.Integration.Framework.HeatExchange.HeatExchanger.structExchanger(New GalviNor.Integration.Framework.HeatExchange.HeatExchanger.structExchanger)
        Private mstrSuffix As String = ""
        Private mstructSourceModule As New GalviNor.Integration.Framework.BaseFramework.Parser.structModuleSelection

#End Region

#Region " Properties "

        Public Property Name() As String
            Get
                Return mstrName
            End Get
            Set(ByVal Value As String)
                mstrName = Value
            End Set
        End Property
        Public Property ExchangerList() As GalviNor.Integration.Framework.HeatExchange.HeatExchanger.ExchangerList
            Get
                Return marrExchangers
            End Get
            Set(ByVal Value As GalviNor.Integration.Framework.HeatExchange.HeatExchanger.ExchangerList)
                ' The setter keeps the caller's list itself, so later changes through either
                ' reference are seen by both; the constructors copy instead.
                marrExchangers = Value
            End Set
        End Property
        Public Property SystemSelection() As Integration.Framework.BaseFramework.enumSystemSelection
            Get
                Return menumSystemSelection
            End Get
            Set(ByVal Value As Integration.Framework.BaseFramework.enumSystemSelection)
                menumSystemSelection = Value
            End Set
        End Property

        Public Property Exchanger() As GalviNor.Integration.Framework.HeatExchange.HeatExchanger.structExchanger
            Get
                Return mobjExchanger
            End Get
            Set(ByVal Value As GalviNor.Integration.Framework.HeatExchange.HeatExchanger.structExchanger)
                mobjExchanger = Value
            End Set
        End Property
        Public Property Suffix() As String
            Get
                Return mstrSuffix
            End Get
            Set(ByVal value As String)
                mstrSuffix = value
            End Set
        End Property
        Public Property SourceModule() As GalviNor.Integration.Framework.BaseFramework.Parser.structModuleSelection
            Get
                Return mstructSourceModule
            End Get
            Set(ByVal value As GalviNor.Integration.Framework.BaseFramework.Parser.structModuleSelection)
                mstructSourceModule = value
            End Set
        End Property


#End Region

#Region " Constructors "

        Public Sub New(ByVal Name As String, ByVal NameList As GalviNor.Integration.Framework.HeatExchange.HeatExchanger.ExchangerList, ByVal IsProposed As Boolean)
            mstrName = Name
            ' Copies NameList element by element; a Nothing NameList gives an empty list because
            ' the ExchangerList copy constructor exits early.
            marrExchangers = New GalviNor.Integration.Framework.HeatExchange.HeatExchanger.ExchangerList(NameList)
            mstructSourceModule.IsProposed = IsProposed
        End Sub
        Public Sub New(ByVal Name As String, ByVal IsProposed As Boolean)

            Me.New(Name, New GalviNor.Integration.Framework.HeatExchange.HeatExchanger.ExchangerList(), IsProposed)

        End Sub
        Public Sub New(ByVal Name As String)

            Me.New(Name, False)

        End Sub
        Public Sub New()
            ' Chains to New("", False), so a default group has an empty name, an empty exchanger
            ' list and is not proposed.
            MyClass.New("")
        End Sub
        Public Sub New(ByVal Group As StreamGroup)

            ' Running the default constructor first means a Nothing Group still yields a usable
            ' default group instead of throwing.
            Me.New()

            If Group Is Nothing Then Return

            mstrName = Group.Name
            marrExchangers = New GalviNor.Integration.Framework.HeatExchange.HeatExchanger.ExchangerList(Group.ExchangerList)
            mobjExchanger = New GalviNor.Integration.Framework.HeatExchange.HeatExchanger.structExchanger(Group.Exchanger)
            mstrSuffix = Group.Suffix
            menumSystemSelection = Group.SystemSelection
            ' SourceModule is assigned as-is, not through a copy constructor like the list and
            ' exchanger.
            mstructSourceModule = Group.SourceModule

        End Sub

#End Region

        Public Shared Function IsStreamGroupNotProposed(ByVal Group As StreamGroup) As Boolean

            ' Nothing counts as not proposed, so IsStreamGroupProposed(Nothing) is False and this
            ' returns True.
            If Group Is Nothing Then Return True
            Return Not Group.mstructSourceModule.IsProposed

        End Function
        Public Shared Function IsStreamGroupProposed(ByVal Group As StreamGroup) As Boolean

            If Group Is Nothing Then Return False
            Return Group.mstructSourceModule.IsProposed

        End Function

    End Class
End Namespace
