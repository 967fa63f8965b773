' Checks the stream fields on a form and pushes one ValidationItem onto the caller's stack for
' each problem found. Every field is checked even after an earlier one fails, so all errors come
' back in one call. The form's controls are found by fixed names. Each numeric field must parse as
' a Decimal and lie between -100 and 5000 inclusive. OperatingScheduleValidator is then always run
' on the same form and stack.
Imports GalviNor.Util

Namespace Boiler_Room.Boilerroom_System
Public Class StreamInfoValidator
    Private mobjForm As System.Windows.Forms.Form
    Private mstrName As String
    Public Property Form() As System.Windows.Forms.Form
        Get
            Form = mobjForm
        End Get
        Set(ByVal Value As System.Windows.Forms.Form)
            mobjForm = Value
        End Set
    End Property
    Public Property EquipmentName() As String
        Get
            EquipmentName = mstrName
        End Get
        Set(ByVal Value As String)
            mstrName = Value
        End Set
    End Property
    ''' <summary>
    ''' With no form, Validate returns True and pushes nothing.
    ''' </summary>
    Sub New()
        Me.New("", Nothing)
    End Sub
    Public Sub New(ByVal EquipmentName As String, ByVal frm As System.Windows.Forms.Form)
        mstrName = EquipmentName
        mobjForm = frm
    End Sub
    Public Function Validate(ByVal ValidationErrors As Stack(Of BaseFramework.ValidationItem)) As Boolean
        Dim control As System.Windows.Forms.Control
        Dim decValue As New Decimal
        Dim boolIsValid As Boolean = True
        ' With no form there is nothing to check, so the result is True and the stack is left as
        ' it was.
        If mobjForm Is Nothing = True Then Return boolIsValid
        '--> ALL SOURCES
        '--STREAM NAME
        control = mobjForm.Controls("txtStreamName")
        If UtilModule.IsNullOrEmptyString(control.Text) = True Then
            ValidationErrors.Push( _
             item:=New BaseFramework.ValidationItem(mstrName, _
                                     "Stream name is missing.", _
                                     -1, _
                                     BaseFramework.BaseEquipmentType.NONE))
            boolIsValid = False
        End If
        '--SPECIFIC HEAT
        control = mobjForm.Controls("txtSpecificHeat")
        ' Empty text and non-numeric text both fail the parse, which uses the current culture, and
        ' both give the "missing" message. Only text that parses is range-checked.
        If Decimal.TryParse(control.Text, decValue) = False Then
            ValidationErrors.Push( _
             item:=New BaseFramework.ValidationItem(mstrName, _
                                     "Stream specific heat is missing.", _
                                     -1, _
                                     BaseFramework.BaseEquipmentType.NONE))
            boolIsValid = False
        Else
            ' The bounds are inclusive: "-100" and "5000" pass, while "5000.01" or "-100.5" give
            ' the "invalid" message.
            If Convert.ToDouble(decValue) < -100.0# _
            Or Convert.ToDouble(decValue) > 5000.0# Then
                ValidationErrors.Push( _
                 item:=New BaseFramework.ValidationItem(mstrName, _
                                         "Stream specific heat is invalid.", _
                                         -1, _
                                         BaseFramework.BaseEquipmentType.NONE))
                boolIsValid = False
            End If
        End If
        '--INITIAL TEMPERATURE OF SOURCE
        control = mobjForm.Controls("lblInitialTemperature")
        If Decimal.TryParse(control.Text, decValue) = False Then
            ValidationErrors.Push( _
             item:=New BaseFramework.ValidationItem(mstrName, _
                                     "Stream initial temperature is missing.", _
                                     -1, _
                                     BaseFramework.BaseEquipmentType.NONE))
            boolIsValid = False
        Else
            If Convert.ToDouble(decValue) < -100.0# _
            Or Convert.ToDouble(decValue) > 5000.0# Then
                ValidationErrors.Push( _
                 item:=New BaseFramework.ValidationItem(mstrName, _
                                         "Stream initial temperature is invalid.", _
                                         -1, _
                                         BaseFramework.BaseEquipmentType.NONE))
                boolIsValid = False
            End If
        End If
        '--FINAL TEMPERATURE OF SOURCE
        control = mobjForm.Controls("txtFinalTemperature")
        If Decimal.TryParse(control.Text, decValue) = False Then
            ValidationErrors.Push( _
             item:=New BaseFramework.ValidationItem(mstrName, _
                                     "Stream final temperature is missing.", _
                                     -1, _
                                     BaseFramework.BaseEquipmentType.NONE))
            boolIsValid = False
        Else
            If Convert.ToDouble(decValue) < -100.0# _
            Or Convert.ToDouble(decValue) > 5000.0# Then
                ValidationErrors.Push( _
                 item:=New BaseFramework.ValidationItem(mstrName, _
                                         "Stream final temperature is invalid.", _
                                         -1, _
                                         BaseFramework.BaseEquipmentType.NONE))
                boolIsValid = False
            End If
        End If
        '--FLOW RATE
        control = mobjForm.Controls("txtFlowrate")
        If Decimal.TryParse(control.Text, decValue) = False Then
            ValidationErrors.Push( _
             item:=New BaseFramework.ValidationItem(mstrName, _
                                     "Stream flow rate is missing.", _
                                     -1, _
                                     BaseFramework.BaseEquipmentType.NONE))
            boolIsValid = False
        Else
            If Convert.ToDouble(decValue) < -100.0# _
            Or Convert.ToDouble(decValue) > 5000.0# Then
                ValidationErrors.Push( _
                 item:=New BaseFramework.ValidationItem(mstrName, _
                                         "Stream flow rate is invalid.", _
                                         -1, _
                                         BaseFramework.BaseEquipmentType.NONE))
                boolIsValid = False
            End If
        End If
        ' The schedule validator gets the same equipment name and form, so its items carry the
        ' same name as the stream items.
        Dim operatingScheduleValidator As OperatingScheduleValidator = _
         New OperatingScheduleValidator(EquipmentName:=mstrName, frm:=mobjForm)
        ' The schedule check runs in both branches, so its errors are always collected. Its result
        ' decides the outcome only when every stream field passed. Because the errors go onto a
        ' stack, its items pop before the stream items.
        If boolIsValid = True Then
            boolIsValid = operatingScheduleValidator.Validate(ValidationErrors:=ValidationErrors)
        Else
            operatingScheduleValidator.Validate(ValidationErrors:=ValidationErrors)
        End If
        Return boolIsValid
    End Function
End Class
End Namespace
