' Packages a cooling circuit of a direct furnace, the collection index it applies to and a
' proposed flag as event data, all fixed once by the constructor.
Imports GalviNor.Integration.Framework.ThermalEquipment.Cooling_Equipment

Namespace ThermalEquipment.Direct_Furnace

    <System.CLSCompliant(True)>
    Public Class CoolingCircuitUpdateEventArgs
        Inherits BaseFramework.BaseProposedEventArgs

#Region "Fields & Properties"

        ''' <summary>
        ''' The -1 default never survives construction, because the only constructor always
        ''' overwrites it with its Index argument.
        ''' </summary>
        Protected mintIndex As Integer = -1

        ''' <summary>
        ''' Stored as given, with no null check, so Value is Nothing if the caller passed Nothing.
        ''' </summary>
        Protected mobjValue As IDirectFurnaceCoolingCircuit = Nothing
        Public ReadOnly Property Value() As IDirectFurnaceCoolingCircuit
            Get
                Return mobjValue
            End Get
        End Property

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        '''     line item to which the value relates.
        '''     used if we are assigning a property of a particular item in a collection
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public ReadOnly Property Index() As Integer
            Get
                Return mintIndex
            End Get
        End Property
#End Region

#Region "Constructor"

        Public Sub New(ByVal Index As Integer, ByVal Value As IDirectFurnaceCoolingCircuit, ByVal IsProposed As Boolean)
            ' VB requires the base constructor call first, so the proposed flag reaches the base
            ' class before the index and value are stored.
            MyBase.New(IsProposed)
            mintIndex = Index
            mobjValue = Value
        End Sub

#End Region

    End Class

End Namespace
