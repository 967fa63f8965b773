' Holds the three parameters of a capital cost correlation, Cost = ParamA + ParamB * Area^ParamC,
' as equipment that can be named, cloned, compared and disposed. Each setter ignores an invalid
' number but still raises a change notification, and it skips the notification when the value is
' unchanged. ParamB is a unit object. It is cloned on every way in (setter, both constructors), so
' each instance owns its own copy, and Dispose releases that copy. Equality and hashing cover the
' name, all three parameters and IsDefault.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Namespace HeatExchange.PinchII.Model
    <Serializable()>
    Public Class CapitalCost
        Inherits BaseEquipment

        Private Const PROPERTY_PARAM_A As String = "ParamA"
        Private Const PROPERTY_PARAM_B As String = "ParamB"
        Private Const PROPERTY_PARAM_C As String = "ParamC"
        ''' <summary>
        ''' The parameterized constructor sets this False and the copy constructor copies it. Equals
        ''' and GetHashCode include it.
        ''' </summary>
        Public Property IsDefault As Boolean
        Private _ParamA As Decimal
        ''' <summary>
        ''' Starts as a zero SurfaceCost object, so a default-constructed instance has a ParamB that
        ''' Equals, GetHashCode and Dispose can use.
        ''' </summary>
        Private _ParamB As New GalviNor.Units.SurfaceCost(Decimal.Zero)
        Private _ParamC As Decimal

        Public Property ParamA As Decimal 'Cost($)=paramA + paramB * Area(m2)^paramC
            Get
                Return _ParamA
            End Get
            Set(ByVal value As Decimal)
                ' An invalid value is not stored, but listeners are still notified with the old
                ' value in place.
                If Not GalviNor.Util.UtilModule.IsValidNumber(value) Then
                    NotifyPropertyChanged(PROPERTY_PARAM_A)
                    Exit Property
                End If
                ' The comparison is numeric, so 1.0D and 1.00D count as equal and raise no
                ' notification.
                If Decimal.Compare(value, _ParamA) = 0 Then
                    Exit Property
                End If
                _ParamA = value
                NotifyPropertyChanged(PROPERTY_PARAM_A)
            End Set
        End Property

        Public Property ParamB As GalviNor.Units.SurfaceCost 'Cost($)=paramA + paramB * Area(m2)^paramC
            Get
                Return _ParamB
            End Get
            Set(ByVal value As GalviNor.Units.SurfaceCost)
                If Not GalviNor.Units.UnitUtil.IsValidNumber(value) Then
                    NotifyPropertyChanged(PROPERTY_PARAM_B)
                    Exit Property
                End If
                ' Nothing is dropped silently with no notification, unlike an invalid number.
                If value Is Nothing Then
                    Exit Property
                End If
                If value.Equals(_ParamB) Then
                    Exit Property
                End If
                ' The clone keeps later changes to the caller's object from reaching this cost,
                ' and it is the object Dispose later releases.
                _ParamB = value.Clone
                NotifyPropertyChanged(PROPERTY_PARAM_B)
            End Set
        End Property

        Public Property ParamC As Decimal 'Cost($)=paramA + paramB * Area(m2)^paramC
            Get
                Return _ParamC
            End Get
            Set(ByVal value As Decimal)
                If Not GalviNor.Util.UtilModule.IsValidNumber(value) Then
                    NotifyPropertyChanged(PROPERTY_PARAM_C)
                    Exit Property
                End If
                If Decimal.Compare(value, _ParamC) = 0 Then
                    Exit Property
                End If
                _ParamC = value
                NotifyPropertyChanged(PROPERTY_PARAM_C)
            End Set
        End Property


        Public Sub New()
        End Sub
        ''' <summary>
        ''' The fields are assigned directly, so no validation or notification runs. paramB must not
        ''' be Nothing because Clone is called on it.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal paramA As Decimal, ByVal paramB As GalviNor.Units.SurfaceCost, ByVal paramC As Decimal)
            MyBase.New(name)
            _ParamA = paramA
            _ParamB = paramB.Clone
            _ParamC = paramC
            IsDefault = False
        End Sub
        ''' <summary>
        ''' Used only by Clone. It clones ParamB so the copy and the original never share the object
        ''' that each will dispose.
        ''' </summary>
        Private Sub New(ByVal copy As CapitalCost)
            MyBase.New(copy)
            _ParamA = copy.ParamA
            _ParamB = copy.ParamB.Clone
            _ParamC = copy.ParamC
            IsDefault = copy.IsDefault
        End Sub

        Public Overrides Function Clone() As Object
            Return New CapitalCost(Me)
        End Function

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Dim otherCost As CapitalCost = TryCast(obj, CapitalCost)
            If otherCost Is Nothing Then
                Return False
            End If
            ' The name is compared only when this instance has one. With Name Nothing on this
            ' side, any name on the other side passes.
            If Not Name Is Nothing AndAlso Not Name.Equals(otherCost.Name) Then
                Return False
            End If

            If Not ParamA.Equals(otherCost.ParamA) Then
                Return False
            End If
            If Not ParamB.Equals(otherCost.ParamB) Then
                Return False
            End If
            If Not ParamC.Equals(otherCost.ParamC) Then
                Return False
            End If
            If Not IsDefault = otherCost.IsDefault Then
                Return False
            End If

            Return True
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' XOR-combines the base hash with every field that Equals compares beyond the name.
            Dim result As Integer = MyBase.GetHashCode()
            result = result Xor _ParamA.GetHashCode
            result = result Xor _ParamB.GetHashCode
            result = result Xor _ParamC.GetHashCode
            result = result Xor IsDefault.GetHashCode
            Return result
        End Function



#Region "memory management"
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' The base is disposed first. ParamB is released only on explicit disposal, not from a
            ' finalizer.
            MyBase.Dispose(disposing)
            If disposing Then
                If _ParamB IsNot Nothing Then
                    _ParamB.Dispose()
                End If
            End If
        End Sub
#End Region

    End Class
End Namespace
