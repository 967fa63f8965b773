' Abstract base for the streams that make up a furnace loop: combustion air, furnace load and
' other air. Each one derives the names of the loop's streams by appending a localized suffix to
' FurnaceName. Its Item indexer reports no error for flow rate, initial temperature and substance,
' and passes other properties to HeatRecoveryStream.
Option Strict On
Option Explicit On

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace HeatExchange.Stream.FurnaceStreams
    ''' <summary>
    ''' XmlInclude lets XmlSerializer write and read the three concrete loop stream types through
    ''' this base type.
    ''' </summary>
    <XmlInclude(GetType(CombustionAirStream)), XmlInclude(GetType(FurnaceLoadStream)), XmlInclude(GetType(OtherAirStream))> _
    Public MustInherit Class FurnaceLoopElement : Inherits HeatRecoveryStream


        ''' <summary>
        ''' The default and name constructors empty the inherited Exchangers collection; the copy
        ''' constructors do not.
        ''' </summary>
        Sub New()
            Exchangers.Clear()
        End Sub

        Public Sub New(ByVal Stream As FurnaceLoopElement)
            MyBase.New(Stream)
        End Sub

        Protected Sub New(ByVal Stream As HeatRecoveryStream)
            MyBase.New(Stream)
        End Sub

        Sub New(ByVal Name As String)
            MyBase.New(Name)
            Exchangers.Clear()
        End Sub

        Public ReadOnly Property CombustionAirName() As String
            Get
                ' Resource key 10204 is appended to the furnace name to form the combustion air
                ' name.
                Return FurnaceName & ResourcesUtil.GetString(10204, LanguageSelection.Current)
            End Get
        End Property

        ''' <summary>
        ''' Returns Name here; OtherAirStream overrides it to strip its suffix, so all three loop
        ''' names come from the same furnace name.
        ''' </summary>
        Public Overridable ReadOnly Property FurnaceName() As String
            Get
                Return Name
            End Get
        End Property

        Public ReadOnly Property FurnaceLoadName() As String
            Get
                Return FurnaceName & ResourcesUtil.GetString(10202, LanguageSelection.Current)
            End Get
        End Property

        Public ReadOnly Property OtherAirName() As String
            Get
                ' Key 10203 is the same as OtherAirStream.STR_OTHER_AIR_SUFFIX, so this name
                ' matches what GenerateOtherAirName builds.
                Return FurnaceName & ResourcesUtil.GetString(10203, LanguageSelection.Current)
            End Get
        End Property
#Region "Readonly Properties"

        ''' <summary>
        ''' Flow rate, initial temperature and substance fall through to Return Nothing, so they are
        ''' never reported as errors for loop elements.
        ''' </summary>
        Public Overrides ReadOnly Property Item(ByVal PropertyName As String) As String
            Get
                Select Case PropertyName
                    Case FlowRatePropertyName, InitialTemperaturePropertyName, SubstancePropertyName
                    Case Else
                        Return MyBase.Item(PropertyName)
                End Select

                Return Nothing
            End Get
        End Property

#End Region

    End Class
End Namespace
