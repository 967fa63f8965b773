Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance

Namespace HeatExchange.Stream.BoilerStreams
    ''' <summary>
    ''' Lets XmlSerializer read and write the three derived stream types wherever this base type is
    ''' declared.
    ''' </summary>
    <Xml.Serialization.XmlInclude(GetType(FeedwaterStream))>
    <Xml.Serialization.XmlInclude(GetType(MakeUpStream))>
    <Xml.Serialization.XmlInclude(GetType(CondensateReturnStream))>
    Public MustInherit Class FeedwaterLoopElement
        Inherits WaterStream


#Region "Constructor"

        ''' <summary>
        ''' Create a heat recovery stream by using its equipment name
        ''' </summary>
        ''' <remarks></remarks>
        Sub New()
            MyBase.New()
            ' Only the parameterless constructor sets water and ProcessLiquid. The named and copy
            ' constructors leave these to the base class.
            Substance = SubstancesInventory.GetInventory.GetLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Water)
            StreamType = Stream.StreamType.enumStreamType.ProcessLiquid
        End Sub

        Sub New(ByVal Name As String)
            MyBase.New(Name)
        End Sub

        Sub New(ByVal Stream As FeedwaterLoopElement)
            MyBase.New(Stream)
        End Sub

        Protected Sub New(ByVal Stream As HeatRecoveryStream)
            MyBase.New(Stream)
        End Sub


#End Region


#Region "Functions and Sub"

#Region "Properties"

        ''' <summary>
        ''' Generates the condensate return name using the center of this stream's name as none is supplied
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property CondensateReturnName As String
            Get
                ' Built from FeedwaterName, so the feedwater, make-up and condensate streams of
                ' one loop all derive their names from the same base name.
                Return CondensateReturnStream.GenerateCondensateReturnName(FeedwaterName)
            End Get
        End Property


        ''' <summary>
        ''' Generates the make up name using the center of this stream's name as none is supplied
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property MakeUpName As String
            Get
                Return MakeUpStream.GenerateMakeUpName(FeedwaterName)
            End Get
        End Property


        ''' <summary>
        ''' Is the Name minus (Make Up and Condensate Return suffixes)
        ''' </summary>
        ''' <value></value>
        ''' <remarks>For feed water stream : is equal to the name</remarks>
        Public MustOverride ReadOnly Property FeedwaterName As String

#End Region

        ''' <summary>
        ''' Detects if one of its exchanger is of type EquipmentExchanger and if this EquipmentExchanger contains a Boiler heat recovery equipment (exchanger 
        ''' contains a boiler heat recovery equipment that supply heat to this stream)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ContainBoilerHeatRecoveryEquipment() As Boolean

            For Each Exchanger As AHRExchanger In Exchangers
                ' AndAlso ensures the cast only runs on EquipmentExchanger instances.
                If TypeOf Exchanger Is EquipmentExchanger AndAlso TypeOf DirectCast(Exchanger, EquipmentExchanger).Equipment Is Boiler_Room.IBoilerHeatRecoveryEquipment Then
                    Return True
                End If
            Next

            ' Also returned when the stream has no exchangers.
            Return False
        End Function

        ''' <summary>
        ''' Rename some common properties and substance to show as they should appear for the main feedwater stream
        ''' </summary>
        ''' <param name="PropertyName"></param>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property Item(ByVal PropertyName As String) As String
            Get
                Select Case PropertyName
                    ' A Nothing result means no error message. Flow rate and substance are never
                    ' reported as invalid for loop elements.
                    Case FlowRatePropertyName
                        Return Nothing
                    Case SubstancePropertyName
                        Return Nothing
                    Case Else
                        Return MyBase.Item(PropertyName)
                End Select

            End Get
        End Property


#End Region

    End Class
    End Namespace
