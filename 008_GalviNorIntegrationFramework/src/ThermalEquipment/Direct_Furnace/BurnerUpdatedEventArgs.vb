' Carries a burner's index and its IBurnerInformation as event data, passing the IsProposed flag
' on to BaseProposedEventArgs through the base constructor. Both properties are plain read-write
' wrappers over protected fields, so handlers or subclasses can change them after construction.
Imports GalviNor.Integration.Framework.BaseFramework

Namespace ThermalEquipment.Direct_Furnace

    <CLSCompliant(True)> Public Class BurnerUpdatedEventArgs
        Inherits BaseProposedEventArgs

#Region "Attributes"

        Protected mobjBurnerInformation As IBurnerInformation = Nothing
        ''' <summary>
        ''' The only constructor overwrites both the -1 and Nothing defaults with the caller's
        ''' values.
        ''' </summary>
        Protected mintIndex As Integer = -1
#End Region

#Region "Properties"

        Public Property Index() As Integer
            Get
                Return mintIndex
            End Get
            Set(ByVal value As Integer)
                mintIndex = value
            End Set
        End Property
        Public Property BurnerInformation() As IBurnerInformation
            Get
                Return mobjBurnerInformation
            End Get
            Set(ByVal value As IBurnerInformation)
                mobjBurnerInformation = value
            End Set
        End Property

#End Region

#Region "Constructors"

        Public Sub New(ByVal Index As Integer, ByVal Value As IBurnerInformation, ByVal IsProposed As Boolean)
            MyBase.New(IsProposed)
            Me.Index = Index
            Me.BurnerInformation = Value
        End Sub

#End Region

    End Class

End Namespace
