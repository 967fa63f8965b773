Namespace Boiler_Room.Boilerroom_System
    ''' <summary>
    ''' A specific update equipment argument.
    ''' </summary>
    <CLSCompliant(True)>
    Public Class UpdateEquipmentArg(Of T)
        Inherits System.EventArgs

        ''' <summary>
        ''' Value of the argument.
        ''' </summary>
        Protected mobjValue As T = Nothing
        ''' <summary>
        ''' Index of the data.
        ''' </summary>
        Protected mintIndex As Integer = -1
        ''' <summary>
        ''' Indicates if the update concerns a proposed or a selected equipment.
        ''' </summary>
        Protected mboolIsProposed As Boolean
        ''' <summary>
        ''' Indicates if the value as been updated or not.
        ''' </summary>
        Protected mboolValueChanged As Boolean = False

        ''' <summary>
        ''' Get the value.
        ''' </summary>
        ReadOnly Property Value() As T
            Get
                Return Me.mobjValue
            End Get
        End Property
        ''' <summary>
        ''' Get / Set index of the data.
        ''' </summary>
        Property Index() As Integer
            Get
                Return Me.mintIndex
            End Get
            Set(ByVal value As Integer)
                Me.mintIndex = value
            End Set
        End Property
        ''' <summary>
        ''' Get / Set proposed value.
        ''' </summary>
        Property IsProposed() As Boolean
            Get
                Return Me.mboolIsProposed
            End Get
            Set(ByVal value As Boolean)
                Me.mboolIsProposed = value
            End Set
        End Property
        ''' <summary>
        ''' Get if the value as been changed.
        ''' </summary>
        ReadOnly Property ValueChanged() As Boolean
            Get
                Return mboolValueChanged
            End Get
        End Property

        ''' <summary>
        ''' Initialize the arguments.
        ''' </summary>
        ''' <param name="Index">Index concerened.</param>
        ''' <param name="Value">Value to set.</param>
        ''' <param name="IsProposed">Indicates if the value concerns a proposed equipment.</param>
        Public Sub New(ByVal Index As Integer, ByVal Value As T, ByVal IsProposed As Boolean)

            ' The value passed here does not count as a change. ValueChanged starts False and only
            ' ChangeValue sets it.
            mintIndex = Index
            mobjValue = Value
            mboolIsProposed = IsProposed

            mboolValueChanged = False
        End Sub
        ''' <summary>
        ''' Set a new value.
        ''' </summary>
        Public Sub ChangeValue(ByVal Value As T)
            ' The flag is set even when the new value equals the old one. ValueChanged therefore
            ' reports whether ChangeValue was called, not whether the value differs. Value has no
            ' setter, so this is the only way to replace it after construction.
            mobjValue = Value
            mboolValueChanged = True
        End Sub
    End Class
End Namespace
