' Holds the data of one heat-recovery exchanger that a blowdown uses for its flash or liquid
' stream: a stream name, inlet and outlet temperatures, specific heat, flow rate, a flag for the
' NTU method and an NTUCalculator. The constructors chain from the parameterless one, which fills
' every value, to the named and the named-with-stream forms; Blowdown builds its two exchangers
' through the two-argument form. The copy constructor backs Clone, and Equals and GetHashCode
' cover the same fields plus the base part.
Imports System
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Namespace Boiler_Room.Blowdown_System
    <CLSCompliant(True)> Public Class BlowdownNTU
        Inherits BaseEquipment
        Implements INTUEquipment
        Implements IBoilerHeatRecoveryEquipment
        ''' <summary>
        ''' Defines if NTU dry method is used to obtain total energy recovery
        ''' </summary>
        Private mboolUseNTUMethod As Boolean
        Private mdecCp As SpecificHeat
        Private mdecFlowrate As Decimal
        Private mdecTin As Temperature
        Private mdecTout As Temperature
        Private mobjNTUCalculator As NTUCalculator
        Private mstrStreamName As String
        ''' <inheritdoc />
        Public ReadOnly Property CanCondense As Boolean Implements INTUEquipment.CanCondense
            Get
                ' This exchanger type never reports that it can condense.
                Return False
            End Get
        End Property
        ''' <inheritdoc />
        Public Property Cp As SpecificHeat Implements INTUEquipment.Cp
            Get
                Return mdecCp
            End Get
            Set
                mdecCp = Value
            End Set
        End Property
        Public Property Flowrate As Decimal Implements IBoilerHeatRecoveryEquipment.Flowrate
            Get
                Return mdecFlowrate
            End Get
            Set
                mdecFlowrate = Value
            End Set
        End Property
        Public Property NTUCalculator As NTUCalculator Implements INTUEquipment.NTUCalculator
            Get
                Return mobjNTUCalculator
            End Get
            Set
                mobjNTUCalculator = Value
            End Set
        End Property
        ''' <summary>
        ''' Defines name of the stream that goes to the Heat recovery or heat recovery alternate
        ''' </summary>
        Public Property StreamName As String Implements INTUEquipment.StreamName
            Get
                Return mstrStreamName
            End Get
            Set
                mstrStreamName = Value
            End Set
        End Property
        ''' <summary>
        ''' Defines Temperature At heat recovery exchanger inlet
        ''' </summary>
        Public Property Tin As Temperature Implements INTUEquipment.Tin
            Get
                Return mdecTin
            End Get
            Set
                mdecTin = Value
            End Set
        End Property
        ''' <inheritdoc />
        Public Property Tout As Temperature Implements INTUEquipment.Tout
            Get
                Return mdecTout
            End Get
            Set
                mdecTout = Value
            End Set
        End Property
        ''' <inheritdoc />
        Public Property UseNTUMethod() As Boolean Implements INTUEquipment.UseNTUMethod
            Get
                Return mboolUseNTUMethod
            End Get
            Set
                mboolUseNTUMethod = Value
            End Set
        End Property
        ''' <summary>
        ''' Init NTU Module as defined for compressor
        ''' </summary>
        Public Sub New()
            ' Flow rate, specific heat and both temperatures start at Decimal.MaxValue rather than
            ' zero. The stream name starts empty, so none of these fields is Nothing on a fresh
            ' exchanger.
            EquipmentType = BaseEquipmentType.BLOWDOWN
            mboolUseNTUMethod = False
            mdecCp = New SpecificHeat(Decimal.MaxValue)
            mdecFlowrate = Decimal.MaxValue
            mdecTin = New Temperature(Decimal.MaxValue)
            mdecTout = New Temperature(Decimal.MaxValue)
            mobjNTUCalculator = New NTUCalculator
            mstrStreamName = ""
        End Sub

        Public Sub New(ByVal Name As String)
            Me.New()
            ' Me.Name is the inherited base property, and it is set after the defaults are in
            ' place.
            Me.Name = Name
        End Sub

        Public Sub New(ByVal Name As String, ByVal StreamName As String)
            Me.New(Name)
            ' The stream name is the only difference from the one-argument form.
            mstrStreamName=StreamName
        End Sub
        ''' <summary>
        ''' Clone constructor
        ''' </summary>
        Public Sub New(ByVal Copy As BlowdownNTU)
            ' Copy and its Cp, Tin, Tout and NTUCalculator must not be Nothing, because they are
            ' read without checks. The units are taken through Clone, and the calculator is a new
            ' object built from the source's calculator.
            MyBase.New(Copy)
            mboolUseNTUMethod = Copy.UseNTUMethod
            mdecCp = Copy.Cp.Clone
            mdecFlowrate = Copy.Flowrate
            mdecTin = Copy.Tin.Clone
            mdecTout = Copy.Tout.Clone
            mobjNTUCalculator = New NTUCalculator(Copy.NTUCalculator)
            mstrStreamName = Copy.StreamName
        End Sub
        ''' <inheritdoc />
        Public Overrides Function Clone() As Object
            ' Blowdown calls this when it copies its two exchangers.
            Return New BlowdownNTU(Me)
        End Function
        ''' <inheritdoc />
        Public Overrides Function Equals(ByVal other As Object) As Boolean
            Dim VariableToCompare As BlowdownNTU
            ' Nothing, or any object that is not a BlowdownNTU, compares unequal.
            If (TypeOf (other) IsNot BlowdownNTU) Then
                Return False
            Else
                VariableToCompare = CType(other, BlowdownNTU)
            End If
            ' Compares each field in turn and returns at the first difference. Cp, Tin, Tout, the
            ' calculator and the stream name on this side must not be Nothing, since Equals is
            ' called on each of them.
            If Not mboolUseNTUMethod.Equals(VariableToCompare.UseNTUMethod) Then Return False
            If Not mdecCp.Equals(VariableToCompare.Cp) Then Return False
            If Not mdecFlowrate.Equals(VariableToCompare.Flowrate) Then Return False
            If Not mdecTin.Equals(VariableToCompare.Tin) Then Return False
            If Not mdecTout.Equals(VariableToCompare.Tout) Then Return False
            If Not mobjNTUCalculator.Equals(VariableToCompare.NTUCalculator) Then Return False
            If Not mstrStreamName.Equals(VariableToCompare.StreamName) Then Return False
            Return MyBase.Equals(other)
        End Function
        ''' <inheritdoc />
        Public Overrides Function GetHashCode() As Integer
            ' Mixes the base hash with each field by XOR. Unit and calculator fields are skipped
            ' when Nothing, but the stream name is hashed without a check.
            GetHashCode = MyBase.GetHashCode
            GetHashCode = GetHashCode Xor mboolUseNTUMethod.GetHashCode
            If mdecCp IsNot Nothing Then GetHashCode = GetHashCode Xor mdecCp.GetHashCode
            GetHashCode = GetHashCode Xor mdecFlowrate.GetHashCode
            If mdecTin IsNot Nothing Then GetHashCode = GetHashCode Xor mdecTin.GetHashCode
            If mdecTout IsNot Nothing Then GetHashCode = GetHashCode Xor mdecTout.GetHashCode
            If mobjNTUCalculator IsNot Nothing Then GetHashCode = GetHashCode Xor mobjNTUCalculator.GetHashCode
            GetHashCode = GetHashCode Xor mstrStreamName.GetHashCode
        End Function

    End Class
End Namespace
