' Lists economizer types; DirectContact is the only member and is 1, so an unset field holding 0
' matches no member.
Imports System.ComponentModel
Imports GalviNor.Integration.LanguageResources

Namespace ThermalEquipment.Economizer
    <CLSCompliant(True)> Public Enum enumFurnaceEconomizerType
        ''' <summary>
        ''' Direct contact économizer
        ''' </summary>
        <Description("Direct Contact")>
        <LocalizedDescription("DirectContact", GetType(CILResources_Parameter))>
        DirectContact = 1

    End Enum
End Namespace
