Namespace HeatExchange.PinchII.Model
''' <summary>
''' A group of streams, ex: A water stream split in 3, 
''' </summary>
''' <remarks></remarks>
Public Class EffluentStreamGroup
    Inherits StreamGroup

#Region "Constants"

    ''' <summary>
    ''' Keyword used to identify group code of an stream
    ''' </summary>
    ''' <remarks></remarks>
    Public Const STR_ADDKEYWORD As String = "AddEffluentStream"

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Default constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
        ' A new effluent group starts as hot.
        IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot
        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Copy constructor
    ''' </summary>
    ''' <param name="copy">EffluentStreamGroup entry to copy from</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal copy As StreamGroup)
        ' Any StreamGroup is accepted, and the hot setting of the default constructor is not
        ' applied here.
        MyBase.New(copy)

        ' Sets the calculator to refer to this new instance.
        UnknownCalculator.Stream = Me
        AddEventHandlers()
    End Sub

    Private Sub AddEventHandlers()
        RemoveEventHandlers()
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Clone Object
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Clone() As Object
        Return New EffluentStreamGroup(Me)
    End Function

    Public Overrides Function CopyObjectProperties(otherObject As Object) As Boolean
        Dim otherEffluentStreamGroup As EffluentStreamGroup = TryCast(otherObject, EffluentStreamGroup)

        ' Returns False without copying when the source is not an effluent group.
        If otherEffluentStreamGroup Is Nothing Then Return False

        Return MyBase.CopyObjectProperties(CType(otherEffluentStreamGroup, StreamGroup))
    End Function

    Public Overrides Function Equals(other As Object) As Boolean

        ' Only another EffluentStreamGroup can compare equal, and the rest of the comparison is
        ' left to StreamGroup.
        If Not TypeOf (other) Is EffluentStreamGroup Then Return False

        Dim otherObject As EffluentStreamGroup = CType(other, EffluentStreamGroup)

        Return MyBase.Equals(other)
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return MyBase.GetHashCode()
    End Function

    Private Sub RemoveEventHandlers()

    End Sub

    Public Function ToProcessStreamGroup() As ProcessStreamGroup
        ' Builds a new ProcessStreamGroup from this group's data.
        Return New ProcessStreamGroup(Me)
    End Function

#End Region

End Class
End Namespace
