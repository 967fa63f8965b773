' Bundles a Windows form with the equipment interface it hosts and a tag naming the equipment
' kind, so callers can keep the three together and branch on EquipmentType. Each typed constructor
' binds to one equipment class through IBoilerForm(Of T) and derives the tag from that type,
' falling back to NONE when the interface argument is Nothing. One overload reads the tag from the
' equipment itself, and another takes it from the caller. As a Structure, copies are independent
' values, while Form and BoilerForm in each copy still refer to the same objects.
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.WaterHeater_System
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Room
Namespace Boiler_Room
Public Structure Equipmentform

    Public Form As Windows.Forms.Form
    Public EquipmentType As BaseEquipmentType
    Public BoilerForm As IBoilerForm

    ''' <summary>
    ''' Used when only the form is known; EquipmentType is cleared with Nothing rather than set to
    ''' NONE, as the null-interface branches of the other overloads do.
    ''' </summary>
    Public Sub New(ByVal frm As Windows.Forms.Form)
        Form = frm
        BoilerForm = Nothing
        EquipmentType = Nothing
    End Sub


    ''' <summary>
    ''' The tag is read from the equipment's Base object rather than fixed by the parameter type, so
    ''' any equipment kind exposed as IBoilerForm(Of BaseEquipment) can pass through here.
    ''' </summary>
    Public Sub New(ByVal frm As Windows.Forms.Form, ByVal BaseEquipment As IBoilerForm(Of BaseEquipment))
        Form = frm
        BoilerForm = BaseEquipment


        If BaseEquipment Is Nothing Then
            EquipmentType = BaseEquipmentType.NONE
        Else
            EquipmentType = BaseEquipment.Base.EquipmentType
        End If
    End Sub


    ''' <summary>
    ''' Typed overloads such as this one fix the tag by parameter type. A variable declared exactly
    ''' as IBoilerForm(Of Boiler) binds here rather than to the BaseEquipment overload, because VB
    ''' overload resolution prefers the exact match.
    ''' </summary>
    Public Sub New(ByVal frm As Windows.Forms.Form, ByVal BoilerForm As IBoilerForm(Of Boiler))
        Form = frm
        Me.BoilerForm = BoilerForm

        If BoilerForm Is Nothing Then
            EquipmentType = BaseEquipmentType.NONE
        Else
            EquipmentType = BaseEquipmentType.BOILER
        End If
    End Sub
    Public Sub New(ByVal frm As Windows.Forms.Form, ByVal WaterheaterForm As IBoilerForm(Of WaterHeater))
        Form = frm

        BoilerForm = WaterheaterForm

        If WaterheaterForm Is Nothing Then
            EquipmentType = BaseEquipmentType.NONE
        Else
            EquipmentType = BaseEquipmentType.WATERHEATER
        End If
    End Sub
    Public Sub New(ByVal frm As Windows.Forms.Form, ByVal BlowdownForm As IBoilerForm(Of Blowdown))
        Form = frm
        BoilerForm = BlowdownForm
        If BoilerForm Is Nothing Then
            EquipmentType = BaseEquipmentType.NONE
        Else
            EquipmentType = BaseEquipmentType.BLOWDOWN
        End If

    End Sub
    Public Sub New(ByVal frm As Windows.Forms.Form, ByVal FlashCondenserForm As IBoilerForm(Of FlashCondenser))
        Form = frm
        BoilerForm = FlashCondenserForm

        If BoilerForm Is Nothing Then

            EquipmentType = BaseEquipmentType.NONE
        Else
            EquipmentType = BaseEquipmentType.FLASHCONDENSER
        End If
    End Sub
    Public Sub New(ByVal frm As Windows.Forms.Form, ByVal DeaeratorForm As IBoilerForm(Of Deaerator))
        Form = frm
        BoilerForm = DeaeratorForm

        If BoilerForm Is Nothing Then
            EquipmentType = BaseEquipmentType.NONE
        Else
            EquipmentType = BaseEquipmentType.DEAERATOR
        End If

    End Sub


    Public Sub New(ByVal frm As Windows.Forms.Form, ByVal EconomizerForm As IBoilerForm(Of Economizer))
        Form = frm
        BoilerForm = EconomizerForm

        If BoilerForm Is Nothing Then
            EquipmentType = BaseEquipmentType.NONE
        Else
            EquipmentType = BaseEquipmentType.ECONOMIZER
        End If

    End Sub


    Public Sub New(ByVal frm As Windows.Forms.Form, ByVal BoilerroomForm As IBoilerForm(Of Boilerroom))
        Form = frm
        BoilerForm = BoilerroomForm
        If BoilerForm Is Nothing Then

            EquipmentType = BaseEquipmentType.NONE
        Else
            EquipmentType = BaseEquipmentType.BOILERROOM
        End If
    End Sub

    ''' <summary>
    ''' There is no null check here: EqType is stored as given, so the caller must keep it
    ''' consistent with BoilerForm.
    ''' </summary>
    Public Sub New(ByVal frm As Windows.Forms.Form, ByVal BoilerForm As IBoilerForm, ByVal EqType As BaseEquipmentType)
        Form = frm
        Me.BoilerForm = BoilerForm
        EquipmentType = EqType
    End Sub

    Public Sub New(ByVal frm As Windows.Forms.Form, ByVal ThermalEquipmentform As IBoilerForm(Of ThermalEquipmentRoom))
        Form = frm
        BoilerForm = ThermalEquipmentform
        ' EquipmentType is set to THERMAL_EQUIPMENT even when ThermalEquipmentform is Nothing.
        EquipmentType = BaseEquipmentType.THERMAL_EQUIPMENT

    End Sub




End Structure
End Namespace
