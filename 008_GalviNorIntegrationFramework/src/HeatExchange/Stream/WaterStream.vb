' Abstract base for streams whose substance is water, with its boiler stream subclasses registered
' for XML serialization. The parameterless constructor fetches water from the substances inventory
' and marks the stream displayable, while the other constructors only delegate to
' HeatRecoveryStream. Substance and StreamType can be read but discard every assignment, so their
' values come from the base class.
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance
Namespace HeatExchange.Stream
    ''' <summary>
    ''' XmlInclude lets XmlSerializer write and read these subclasses wherever a WaterStream is
    ''' expected.
    ''' </summary>
    <XmlInclude(GetType(BoilerStreams.FeedwaterStream))>
    <XmlInclude(GetType(BoilerStreams.MakeUpStream))>
    <XmlInclude(GetType(BoilerStreams.CondensateReturnStream))>
    Public MustInherit Class WaterStream
        Inherits HeatRecoveryStream
#Region "Constructors"
        ''' <summary>
        ''' Create new instance of water stream
        ''' </summary>
        Protected Sub New()
            MyBase.New()
            ' Written through MyBase because this class's own Substance setter discards values.
            MyBase.Substance = SubstancesInventory.GetInventory().GetLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Water)
            Me.CanBeDisplayed = True
        End Sub
        ''' <summary>
        ''' Create new instance of water stream.
        ''' </summary>
        ''' <param name="name">Name given to stream.</param>
        Protected Sub New(ByVal name As String)
            ' Unlike the parameterless constructor, this one sets neither Substance nor
            ' CanBeDisplayed itself.
            MyBase.New(name)
        End Sub
        ''' <summary>
        ''' Clone given water stream.
        ''' </summary>
        ''' <param name="stream">Stream to clone.</param>
        Protected Sub New(ByVal stream As WaterStream)
            MyBase.New(stream)
        End Sub

        ''' <summary>
        ''' Clone given stream
        ''' </summary>
        Protected Sub New(ByVal Stream As HeatRecoveryStream)
            MyBase.New(Stream)
        End Sub

#End Region
#Region "Properties"
        ''' <summary>
        ''' Assignments, including those made by XmlSerializer during deserialization, are dropped,
        ''' so the only write in this class is the one through MyBase in the constructor.
        ''' </summary>
        Public Overrides Property Substance() As GalviNor.Integration.Framework.HeatExchange.Stream.Substance.ASubstance
            Get
                Return MyBase.Substance
            End Get
            Set(value As GalviNor.Integration.Framework.HeatExchange.Stream.Substance.ASubstance)
                'Do nothing
            End Set
        End Property

        ''' <summary>
        ''' Writes are discarded here too, so StreamType always reads as whatever the base class
        ''' reports.
        ''' </summary>
        Public Overrides Property StreamType() As GalviNor.Integration.Framework.HeatExchange.Stream.StreamType.enumStreamType
            Get
                Return MyBase.StreamType
            End Get
            Set(value As GalviNor.Integration.Framework.HeatExchange.Stream.StreamType.enumStreamType)
                'Do nothing
            End Set
        End Property

#End Region
    End Class
End Namespace
