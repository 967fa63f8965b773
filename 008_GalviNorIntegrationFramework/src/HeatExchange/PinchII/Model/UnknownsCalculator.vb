' Abstract base for classes that compute unknowns from an Unknowns instance and report validation
' through IDataErrorInfo. Setting Unknowns moves the PropertyChanged subscription from the old
' instance to the new one, calls the subclass's CalculateUnknowns and then raises a change for
' Unknowns. Later changes inside that instance are forwarded as the same notification.
' Notifications are dropped while IsInitializingProperties is True.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace HeatExchange.PinchII.Model
''' <summary>
''' Lets XmlSerializer write and read a UnitUnknownCalculator wherever this base type is declared.
''' </summary>
<XmlInclude(GetType(UnitUnknownCalculator))> _
Public MustInherit Class UnknownsCalculator
    Implements IDisposable, System.ComponentModel.INotifyPropertyChanged, System.ComponentModel.IDataErrorInfo, ICloneable

#Region " Variables "

    Private _DisposedValue As Boolean
    Private _Unknowns As Unknowns

#End Region

#Region " Constants "

    Protected Const PROPERTY_UNKNOWNS As String = "Unknowns"

#End Region

#Region " Events "

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region " Abstract members "

    Public MustOverride Sub CalculateUnknowns()

    Public MustOverride Function Clone() As Object Implements ICloneable.Clone

    Protected MustOverride Sub InitializeProperties()

    Public MustOverride ReadOnly Property Item(ByVal columnName As String) As String Implements IDataErrorInfo.Item

#End Region

#Region " Properties "

    ''' <summary>
    ''' Reading Error through IDataErrorInfo always throws; only the per-column Item is supported.
    ''' </summary>
    Private ReadOnly Property [Error]() As String Implements IDataErrorInfo.Error
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Protected Property IsInitializingProperties As Boolean

    Public Property Unknowns() As Unknowns
        Get
            Return _Unknowns
        End Get
        Set(ByVal value As Unknowns)
            RemoveEventHandlers()
            _Unknowns = value
            AddEventHandlers()
            CalculateUnknowns()
            NotifyPropertyChanged(PROPERTY_UNKNOWNS)
        End Set
    End Property

#End Region

#Region " Constructors "

    Protected Sub New()
        IsInitializingProperties = False
    End Sub

    ''' <summary>
    ''' Needs copy.Unknowns to be set. The clone is stored in the field directly, so no handler is
    ''' attached to it and CalculateUnknowns is not called.
    ''' </summary>
    Protected Sub New(ByVal copy As UnknownsCalculator)
        Me.New()
        _Unknowns = CType(copy.Unknowns.Clone(), Unknowns)
    End Sub

#End Region

#Region " Methods "

    Protected Overridable Sub AddEventHandlers()
        If _Unknowns IsNot Nothing Then
            AddHandler _Unknowns.PropertyChanged, AddressOf HandleUnknownsPropertyChanged
        End If
    End Sub

    Protected Overridable Sub RemoveEventHandlers()
        If _Unknowns IsNot Nothing Then
            RemoveHandler _Unknowns.PropertyChanged, AddressOf HandleUnknownsPropertyChanged
        End If
    End Sub

    ''' <summary>
    ''' Detaches from Unknowns and drops the reference once; the flag is set even when called with
    ''' disposing False.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not _DisposedValue AndAlso disposing Then
            RemoveEventHandlers()
            _Unknowns = Nothing
        End If
        _DisposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Public Overrides Function Equals(ByVal other As Object) As Boolean
        Dim otherCalculator As UnknownsCalculator = TryCast(other, UnknownsCalculator)
        If otherCalculator Is Nothing Then Return False
        ' A calculator without Unknowns compares equal only to another calculator without Unknowns.
        If Me.Unknowns Is Nothing Then Return otherCalculator.Unknowns Is Nothing
        Return Me.Unknowns.Equals(otherCalculator.Unknowns)
    End Function

    ''' <summary>
    ''' Zero when there are no Unknowns, otherwise the Unknowns hash, so calculators that Equals
    ''' matches also hash alike.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Dim coderet As Integer = 0
        If Me.Unknowns IsNot Nothing Then
            coderet = coderet Xor Me.Unknowns.GetHashCode()
        End If
        Return coderet
    End Function

    Protected Sub NotifyPropertyChanged(ByVal info As String)
        If IsInitializingProperties Then Return
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

    Protected Overridable Sub HandleUnknownsPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        NotifyPropertyChanged(PROPERTY_UNKNOWNS)
    End Sub

#End Region

End Class
End Namespace
