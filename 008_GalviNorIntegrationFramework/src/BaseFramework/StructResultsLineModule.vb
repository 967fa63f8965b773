' Builds the row structures that results lists display: one overload turns a process stream into a
' stream-list row, and two build boiler comparison rows of topic, unit, base, proposed and
' difference text. The five-argument boiler overload reuses the six-argument one and then hides
' the difference column. Both structures have copy constructors that copy field by field, building
' new unit objects for temperatures and duty rather than reusing the source's.
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Units

Namespace BaseFramework

Public Module StructResultsLineModule

    ''' <summary>
    ''' Each row field is read from the stream. The two temperatures and the duty are wrapped in new
    ''' Temperature and HeatLoad objects, and the fluid type becomes its display string. Included
    ''' comes from the stream's ModuleGlobalChecked flag, and ExchangerAssociated from asking
    ''' whether the stream sits in an exchanger.
    ''' </summary>
    Public Function AddNode(ByVal Stream As ProcessStream) As structStreamListResultLine
        Return New structStreamListResultLine() With {.Name = Stream.Name, _
                                                      .InitialTemperature1 = New GalviNor.Units.Temperature(Stream.InitialTemperature), _
                                                      .FinalTemperature1 = New GalviNor.Units.Temperature(Stream.FinalTemperature), _
                                                      .Duty = New HeatLoad(Stream.Duty), _
                                                      .FluidType = StreamType.StreamTypeToString(Stream.FluidType), _
                                                      .Included = Stream.ModuleGlobalChecked, _
                                                      .ExchangerAssociated = Stream.IsInExchanger()
                                                        }



    End Function

    ''' <summary>
    ''' The difference is shown by default; the three Linked flags are not set here, so they stay
    ''' False.
    ''' </summary>
    Public Function AddNode(ByVal Topic As String, ByVal Unit As String, ByVal Base As String, ByVal Proposed As String, ByVal Difference As String, ByVal Indentation As Integer) As StructBoilerResultsLine
        Return New StructBoilerResultsLine() With {.Topic = Topic, _
                                          .Unit = Unit, _
                                          .Base = Base, _
                                          .Proposed = Proposed, _
                                          .Difference = Difference, _
                                          .DifferenceVisible = True, _
                                          .ItemIndentation = Indentation
                                          }
    End Function
    Public Function AddNode(ByVal Topic As String, ByVal Unit As String, ByVal Base As String, ByVal Proposed As String, ByVal Indentation As Integer) As StructBoilerResultsLine
        ' The difference text is passed as empty, and DifferenceVisible must be cleared after this
        ' call because the six-argument overload always sets it to True.
        Dim newItem As StructBoilerResultsLine = AddNode(Topic, Unit, Base, Proposed, "", Indentation)
        newItem.DifferenceVisible = False
        Return newItem
    End Function

    Public Structure structStreamListResultLine
        Dim Name As String
        Dim InitialTemperature1 As GalviNor.Units.Temperature
        Dim FinalTemperature1 As GalviNor.Units.Temperature
        Dim Duty As HeatLoad
        Dim FluidType As String
        Dim Included As Boolean
        Dim ExchangerAssociated As Boolean

        Public Sub New(ByVal Value As structStreamListResultLine)
            ' When Value equals the default structure, nothing is copied and every field keeps its
            ' default.
            If Not Value.Equals(Nothing) Then
                Name = Value.Name
                InitialTemperature1 = New GalviNor.Units.Temperature(Value.InitialTemperature1)
                FinalTemperature1 = New GalviNor.Units.Temperature(Value.FinalTemperature1)
                Duty = New HeatLoad(Value.Duty)
                FluidType = Value.FluidType
                Included = Value.Included
                ExchangerAssociated = Value.ExchangerAssociated
            End If
        End Sub

    End Structure

    ''' <summary>
    ''' The Linked flags are carried over only by the copy constructor; no AddNode overload sets
    ''' them.
    ''' </summary>
    Public Structure StructBoilerResultsLine
        Dim ItemIndentation As Integer
        Dim Topic As String
        Dim Unit As String
        Dim Base As String
        Dim Proposed As String
        Dim Difference As String
        Dim TopicLinked As Boolean
        Dim BaseLinked As Boolean
        Dim ProposedLinked As Boolean
        Dim DifferenceVisible As Boolean

        Public Sub New(ByVal value As StructBoilerResultsLine)
            If Not value.Equals(Nothing) Then
                Me.ItemIndentation = value.ItemIndentation
                Me.Topic = value.Topic
                Me.Unit = value.Unit
                Me.Base = value.Base
                Me.Proposed = value.Proposed
                Me.Difference = value.Difference
                Me.TopicLinked = value.TopicLinked
                Me.BaseLinked = value.BaseLinked
                Me.ProposedLinked = value.ProposedLinked
                Me.DifferenceVisible = value.DifferenceVisible
            End If
        End Sub

    End Structure
End Module

End Namespace
