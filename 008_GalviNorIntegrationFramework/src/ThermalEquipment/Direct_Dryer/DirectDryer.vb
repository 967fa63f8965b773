Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util.XML
Imports GalviNor.Units

Namespace ThermalEquipment.Direct_Dryer
<Serializable(), CLSCompliant(True)> Public Class DirectDryer
    Inherits BaseEquipment
    Implements IValidateEquipment, IDirectDryer

#Region "Constructors"
    Public Sub New()
        Me.New("")
    End Sub
    Public Sub New(ByVal Name As String)
        MyBase.New(Name)
        Me.EquipmentType = BaseEquipmentType.DIRECTDRYER
    End Sub
    ''' <summary>
    ''' Copy constructor used by Clone; the equipment type is taken from the source, so a copy keeps
    ''' the type the original carries.
    ''' </summary>
    Public Sub New(ByVal Copie As DirectDryer)
        MyBase.New(Copie)
        Me.EquipmentType = Copie.EquipmentType
    End Sub
    Public Overrides Function Clone() As Object
        Return New DirectDryer(Me)
    End Function
#End Region

#Region " Methods "
    ''' <summary>
    ''' This function validates the equipment for common equipment error.
    ''' </summary>
    ''' <param name="NameSuffix">Suffix to add to the identifier.</param>
    ''' <param name="ErrorStack">Already existing stack of error.</param>
    ''' <returns>Stack of errors.</returns>
    Public Function ValidateEquipment(ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IValidateEquipment.ValidateEquipment
        ' Adds no items; the given stack is returned as is, so the result is Nothing when the
        ' caller passes none.
        Return ErrorStack

    End Function
#End Region


End Class
End Namespace
