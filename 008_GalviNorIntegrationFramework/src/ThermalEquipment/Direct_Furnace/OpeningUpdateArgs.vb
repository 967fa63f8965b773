' Event arguments that carry one direct-furnace opening along with the base-or-proposed flag,
' which the constructor passes on to BaseProposedEventArgs; Value is read-only and is declared
' Overloads, not Overrides.
Imports GalviNor.Integration.Framework.BaseFramework

Namespace ThermalEquipment.Direct_Furnace
<CLSCompliant(True)> Public Class OpeningUpdateArgs
    Inherits BaseProposedEventArgs
    Protected mobjValue As IDirectFurnaceOpening = Nothing

#Region " Properties "
        Public Overloads ReadOnly Property Value() As IDirectFurnaceOpening
            Get
                Return mobjValue
            End Get
        End Property
#End Region

    Public Sub New(ByVal Value As IDirectFurnaceOpening, ByVal IsProposed As Boolean)
            MyBase.New(IsProposed)
            mobjValue = Value
        End Sub
End Class
End Namespace
