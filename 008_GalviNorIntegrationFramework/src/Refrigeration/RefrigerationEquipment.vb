' Abstract base for refrigeration equipment. It passes construction and copying to BaseEquipment,
' and each subclass must report through AreInputValid whether its inputs are usable.
Imports GalviNor.Integration.Framework.BaseFramework
Imports System.Xml.Serialization
Imports GalviNor.Util

Namespace Refrigeration
    <Serializable()> Public MustInherit Class RefrigerationEquipment
        Inherits BaseEquipment

#Region " Construction "
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Equipment As RefrigerationEquipment)
            MyBase.New(Equipment)
        End Sub
#End Region

#Region " Overridables "
        Public MustOverride Function AreInputValid() As Boolean

#End Region

    End Class
End Namespace
