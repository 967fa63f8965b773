Imports System.ComponentModel
Imports GalviNor.Util

Namespace HeatExchange.PinchII.Model

    ''' <summary>
    ''' A pair of stream ids compared by value. It is used where a From/To link must match on both
    ''' ids.
    ''' </summary>
    Public Class StreamsTemperatureLink
        Implements INotifyPropertyChanged, ICloneable

#Region "Events"

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region 'Events

#Region "Properties"

        Private Const PROPERTY_FROM_ID As String = "FromId"
        Private Const PROPERTY_TO_ID As String = "ToId"

        Private _FromId As Guid ' Hot stream id of the top stream
        ''' <summary>
        ''' Hot stream id of the top stream 
        ''' </summary>
        ''' <value>The _ id of from.</value>
        ''' <remarks></remarks>
        Public Property FromId As Guid
            Get
                Return _FromId
            End Get
            Set(ByVal value As Guid)
                ' No event is raised when the value is unchanged.
                If value = _FromId Then Return
                _FromId = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROPERTY_FROM_ID))
            End Set
        End Property

        Private _ToId As Guid
        ''' <summary>
        ''' Cold stream id of the top stream 
        ''' </summary>
        ''' <value>The _ id of to.</value>
        ''' <remarks></remarks>
        Public Property ToId As Guid
            Get
                Return _ToId
            End Get
            Set(ByVal value As Guid)
                If value = _ToId Then Return
                _ToId = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROPERTY_TO_ID))
            End Set
        End Property

#End Region 'Properties

#Region "Constructors"

        ''' <summary>
        ''' Creates a new instance of the <see cref="StreamsTemperatureLink" /> class.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            Me._FromId = Guid.Empty
            Me._ToId = Guid.Empty
        End Sub

        ''' <summary>
        ''' Creates a new instance of the <see cref="StreamsTemperatureLink" /> class from an existing one (deep copy)
        ''' </summary>
        ''' <param name="copy">The source object to deep copy.</param>
        ''' <remarks></remarks>
        Private Sub New(ByVal copy As StreamsTemperatureLink)
            Me._FromId = copy.FromId
            Me._ToId = copy.ToId
        End Sub
#End Region 'Constructors

#Region "Methods"

#Region "Public Methods"

        ''' <summary>
        ''' Perfoms a deep copy of the current object.
        ''' </summary>
        ''' <returns>Object.</returns>
        ''' <remarks></remarks>
        Public Function Clone() As Object Implements ICloneable.Clone
            ' Guid is a value type, so the copy shares no state with the source.
            Return New StreamsTemperatureLink(Me)
        End Function

        ''' <summary>
        ''' Return True if the two objects have the same from and to ids. 
        ''' </summary>
        ''' <param name="obj">Another Object</param>
        ''' <returns>If the two objects have the same from and to ids. TRUE; otherwise, FALSE</returns>
        ''' <remarks></remarks>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Dim tempLinks = TryCast(obj, StreamsTemperatureLink)
            If (tempLinks Is Nothing) Then Return False
            ' The comparison depends on order: a link with From and To swapped is not equal.
            If (Me.FromId <> tempLinks.FromId) Then Return False
            If (Me.ToId <> tempLinks.ToId) Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Returns the current hash code for this instance.
        ''' </summary>
        ''' <returns> A 32-bit signed integer that is the current hash code for this instance.</returns>
        ''' <remarks></remarks>
        Public Overrides Function GetHashCode() As Integer
            Dim ihash As Integer = Me.FromId.GetHashCode()
            ' XOR ignores order, so a swapped pair hashes the same but is not Equal. A link whose
            ' two ids are equal hashes to 0.
            ihash = ihash Xor Me.ToId.GetHashCode()
            Return ihash
        End Function

#End Region 'Public Methods
#End Region 'Methods


    End Class

End Namespace
