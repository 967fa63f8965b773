' Event data for an emissivity update, carrying a wall convection coefficient, a material
' emissivity choice and an emissivity value, with the proposed flag handed to the base event
' arguments.
Imports GalviNor.Integration.Framework.BaseFramework

Namespace ThermalEquipment.Direct_Furnace
<CLSCompliant(True)> Public Class EmissivityUpdateArgs
    Inherits BaseProposedEventArgs


#Region "Members"

    ''' <summary>
    ''' The only constructor overwrites all three defaults, so Decimal.MaxValue never reaches the
    ''' property.
    ''' </summary>
    Protected mdecWallconvectionCoefficient As Decimal = Decimal.MaxValue
    Protected menumMaterialEmissivity As enumEmissivity = enumEmissivity.Material1
    Protected mdecEmissivity As Decimal = 0.0#

#End Region

#Region "Public Properties"


    Public ReadOnly Property WallConvectionCoefficient() As Decimal
        Get
            Return mdecWallconvectionCoefficient
        End Get
    End Property

    Public ReadOnly Property MaterialEmissivity() As enumEmissivity
        Get
            Return menumMaterialEmissivity
        End Get
    End Property

    Public ReadOnly Property Emissivity() As Decimal
        Get
            Return mdecEmissivity
        End Get
    End Property
#End Region

#Region "Constructor"

    ''' <summary>
    ''' Values are stored as given with no range check, so an emissivity of -1 is kept unchanged.
    ''' </summary>
    Public Sub New(ByVal WallConvectionCoefficient As Decimal, ByVal MaterialEmissivity As enumEmissivity, ByVal Emissivity As Decimal, ByVal IsProposed As Boolean)
        MyBase.New(IsProposed)

        mdecWallconvectionCoefficient = WallConvectionCoefficient
        menumMaterialEmissivity = MaterialEmissivity
        mdecEmissivity = Emissivity

    End Sub
#End Region
End Class
End Namespace
