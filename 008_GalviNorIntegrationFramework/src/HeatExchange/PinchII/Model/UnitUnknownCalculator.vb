' Base for calculators that work out the unknown values around one unit of a network. The
' calculator stores its unit by UnitId, which is serialized, while the unit object itself is
' excluded from XML and must be assigned through Unit before Duty and UnitName do anything.
' Setting the duty hands the unit a clone, reruns CalculateUnknowns and then raises a change
' notification. Subclasses decide which streams are hot and cold and how their inlet and outlet
' temperatures are found unknown or set.
Imports GalviNor.Integration.LanguageResources
Imports System.Windows
Imports System.Xml.Serialization
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model
    'Abstract class to be overriden by CoolerUnknowsnCalculator and HeaterUnknownsCalculator
    Public MustInherit Class UnitUnknownCalculator
        Inherits NetworkUnknownCalculator

        ''' <summary>
        ''' No constructor here assigns this; it stays Nothing until the Unit setter runs, and until
        ''' then the duty and name setters do nothing.
        ''' </summary>
        Private _Unit As IUnit
        Private _UnitId As Guid

        'Property names
        Protected Const PROPERTY_DUTY As String = "Duty"
        Private Const PROPERTY_UNIT_ID As String = "UnitId"
        Private Const PROPERTY_UNIT_NAME As String = "UnitName"

        'String IDs
        Private Const STR_INVALID_NAME As Integer = 14136

        Private Sub New()
            'Do nothing
        End Sub

        ''' <summary>
        ''' MyBase.New already stores the network; assigning Network again runs its setter, which
        ''' removes event handlers, reinitializes properties and re-adds handlers around the new
        ''' value.
        ''' </summary>
        Public Sub New(ByVal network As ANetwork, ByVal unitId As Guid)
            MyBase.New(network)
            Me.Network = network
            _UnitId = unitId
        End Sub


        ''' <summary>
        ''' The copy takes the UnitId and a clone of the Unknowns, but neither the network nor the
        ''' unit, because it starts from the private parameterless constructor; both must be
        ''' assigned afterwards.
        ''' </summary>
        Protected Sub New(ByVal copy As UnitUnknownCalculator)
            Me.New()
            _UnitId = copy.UnitId
            Unknowns = DirectCast((copy.Unknowns.Clone), Unknowns)
            AddEventHandlers()
        End Sub


        Public MustOverride Function IsToutUnknown(ByVal streamGroupId As Object) As Boolean
        Public MustOverride Function IsTinUnknown(ByVal streamGroupId As Object) As Boolean
        Public MustOverride Function GetHotStream() As Stream
        Public MustOverride Function GetColdStream() As Stream
        Public MustOverride Sub SetStreamTin(ByVal stream As Stream, ByVal newTin As Temperature)
        Public MustOverride Sub SetStreamTout(ByVal stream As Stream, ByVal newTout As Temperature)

        <XmlIgnore()>
        Public Property Duty As HeatLoad
            Get
                ' Gives HeatLoad.Null() rather than Nothing when no unit is attached.
                Dim qHeater As HeatLoad = HeatLoad.Null()
                If _Unit IsNot Nothing Then
                    qHeater = _Unit.Duty
                End If
                Return qHeater
            End Get
            Set(ByVal value As HeatLoad)
                ' Work happens only on a real change: the unit gets a clone rather than the
                ' caller's instance, and the unknowns are recalculated before listeners hear of
                ' the change.
                If _Unit IsNot Nothing AndAlso Not _Unit.Duty.Equals(value) Then
                    _Unit.Duty = DirectCast((value.Clone), HeatLoad)
                    CalculateUnknowns()
                    NotifyPropertyChanged(PROPERTY_DUTY)
                End If
            End Set
        End Property

        <XmlIgnore()>
        Public Property Unit As IUnit
            Get
                Return _Unit
            End Get
            Set(ByVal value As IUnit)
                _Unit = value
            End Set
        End Property

        Public Property UnitId As Guid
            Get
                Return _UnitId
            End Get
            Set(ByVal value As Guid)
                ' Only raises the notification; it does not rebind Unit to the unit with the new
                ' id.
                If Not value = _UnitId Then
                    _UnitId = value
                    NotifyPropertyChanged(PROPERTY_UNIT_ID)
                End If
            End Set
        End Property

        <XmlIgnore()>
        Public Property UnitName As String
            Get
                ' An unattached calculator shows an empty name, which is also what ToString
                ' returns.
                If _Unit Is Nothing Then Return String.Empty
                Return _Unit.Name
            End Get
            Set(ByVal value As String)
                If _Unit IsNot Nothing AndAlso value <> _Unit.Name Then
                    ' A name the network refuses for this unit is rejected with a message box; the
                    ' unit keeps its old name and no notification is raised.
                    If Not Network.IsNameAvailable(value, _Unit) Then
                        MessageBox.Show(ResourcesUtil.GetString(STR_INVALID_NAME, value))
                    Else
                        _Unit.Name = value
                        NotifyPropertyChanged(PROPERTY_UNIT_NAME)
                    End If
                End If
            End Set
        End Property

        Public Overrides Function GetHashCode() As Integer
            Dim hashCode As Integer = MyBase.GetHashCode
            ' Because the duty's hash is mixed in, changing Duty changes this hash code.
            If Duty IsNot Nothing Then hashCode = hashCode Xor Duty.GetHashCode
            If Unit IsNot Nothing Then hashCode = hashCode Xor Unit.GetHashCode
            Return hashCode
        End Function

        Public Overrides Function ToString() As String
            Return UnitName
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' Runs after the base disposal, which has already cleared the network reference.
            MyBase.Dispose(disposing)
            _Unit = Nothing
        End Sub

    End Class
End Namespace
