' Abstract base for results builders: it holds a unit manager, set in the constructor and
' replaceable through UnitManager, and leaves each subclass to build a line node from a numeric
' field.
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl


Namespace BaseFramework.Controller
#Region " Class AResultsBuilder "

    ''' <summary>
    ''' Base class for classes that Build the results lines and manage its grid
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class AResultsBuilder

#Region " Class Member Declarations "
        Protected mobjUnitManager As AUnitManager

#End Region

#Region " Class Property Declaration "

        Public Property UnitManager() As AUnitManager
            Get
                Return mobjUnitManager
            End Get
            Set(value As AUnitManager)
                mobjUnitManager = value
            End Set
        End Property

#End Region

#Region " Class Method Declarations "

        ''' <summary>
        ''' When the caller omits EquipmentName it arrives as an empty string, so implementations
        ''' must handle that value as well as a real name.
        ''' </summary>
        Public MustOverride Function BuildLine(Field As Integer, Optional EquipmentName As String = "") As AbstractLineNode


        Public Delegate Function CanShowResultDelegate(EquipmentName As String, EquipmentType As BaseEquipmentType, IsProposed As Boolean) As Object

#End Region

#Region " Class Construtor Declarations "

        ''' <summary>
        ''' Constructor of the Class
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByRef UnitManager As AUnitManager)

            ' The UnitManager setter can replace this reference later, so subclasses should read
            ' the field when they use it rather than keep their own copy.
            Me.mobjUnitManager = UnitManager

        End Sub

#End Region

    End Class

#End Region

End Namespace
