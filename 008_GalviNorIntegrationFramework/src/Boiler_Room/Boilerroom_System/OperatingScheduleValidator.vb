' Validates three operating schedule text boxes on a Windows Forms form and reports problems into
' a stack the caller supplies. The caller gives the validator an equipment name and the form,
' through the constructor or the two properties, and then calls Validate. Validate looks up each
' text box by name, parses its text as Decimal and range-checks it. It pushes one ValidationItem,
' tagged with the equipment name, for each field that fails, and returns False exactly when it
' pushed something.
Namespace Boiler_Room.Boilerroom_System
''' <summary>
''' Checks the operating schedule fields on Form: hours 0 to 24, days 0 to 7, weeks 0 to 52, all
''' inclusive. Each field is checked on its own, so all three can push an error in one call.
''' </summary>
Public Class OperatingScheduleValidator
    Private mobjForm As System.Windows.Forms.Form
    ''' <summary>
    ''' Equipment name passed as the first argument of every ValidationItem this validator pushes,
    ''' so each error can be traced to its equipment.
    ''' </summary>
    Private mstrName As String
    Public Property Form() As System.Windows.Forms.Form
        Get
            Form = mobjForm
        End Get
        Set(ByVal Value As System.Windows.Forms.Form)
            mobjForm = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Name = mstrName
        End Get
        Set(ByVal Value As String)
            mstrName = Value
        End Set
    End Property
    Sub New()
        ' Chains to the two-argument constructor with an empty name and no form, so until Form is
        ' assigned, Validate pushes nothing and returns True.
        Me.New("", Nothing)
    End Sub
    Public Sub New(ByVal EquipmentName As String, ByVal frm As System.Windows.Forms.Form)
        mstrName = EquipmentName
        mobjForm = frm
    End Sub
    ''' <summary>
    ''' Errors are added on top of whatever the caller's stack already holds and are never cleared
    ''' here; since pushes go hours, days, weeks, popping returns weeks errors first.
    ''' </summary>
    Public Function Validate(ByVal ValidationErrors As Stack(Of BaseFramework.ValidationItem)) As Boolean
        ' Controls is searched by control Name, so each schedule text box must be a direct child
        ' of the form under the exact name used below.
        Dim control As System.Windows.Forms.Control
        ' Reused for all three fields; each TryParse overwrites it, so no value carries over from
        ' one field to the next.
        Dim decValue As New Decimal
        Dim boolIsValid As Boolean = True
        ' With no form, nothing is checked and True is returned.
        If mobjForm Is Nothing = True Then Return boolIsValid
        '--HOURS
        control = mobjForm.Controls("txtOperatingScheduleHours")
        ' Text that does not parse under the current culture, including empty text, is reported as
        ' invalid rather than out of range.
        If Decimal.TryParse(control.Text, decValue) = True Then
            ' Values are compared as Decimal, so fractions count: 24 passes, 24.5 fails, -0.1
            ' fails.
            If decValue < 0 _
            Or decValue > 24 Then
                ValidationErrors.Push( _
                    item:=New BaseFramework.ValidationItem(mstrName, _
                                            "Operating schedule hours should be between 0 and 24 hours.", _
                                            -1, _
                                            BaseFramework.BaseEquipmentType.NONE))
                ' The flag only ever changes from True to False, so a later field that passes
                ' cannot undo an earlier failure.
                boolIsValid = False
            End If
        Else
            ValidationErrors.Push( _
                item:=New BaseFramework.ValidationItem(mstrName, _
                                       "Operating schedule hours are invalid.", _
                                       -1, _
                                       BaseFramework.BaseEquipmentType.NONE))
            boolIsValid = False
        End If
        '--DAYS
        control = mobjForm.Controls("txtOperatingScheduleDays")
        If Decimal.TryParse(control.Text, decValue) = True Then
            ' Same inclusive check as for hours: 7 passes, while 7.5 and -1 fail.
            If decValue < 0 _
            Or decValue > 7 Then
                ValidationErrors.Push( _
                    item:=New BaseFramework.ValidationItem(mstrName, _
                                            "Operating schedule days should be between 0 and 7 days.", _
                                            -1, _
                                            BaseFramework.BaseEquipmentType.NONE))
                boolIsValid = False
            End If
        Else
            ValidationErrors.Push( _
                item:=New BaseFramework.ValidationItem(mstrName, _
                                       "Operating schedule days are invalid.", _
                                       -1, _
                                       BaseFramework.BaseEquipmentType.NONE))
            boolIsValid = False
        End If
        '--WEEKS
        control = mobjForm.Controls("txtOperatingScheduleWeeks")
        If Decimal.TryParse(control.Text, decValue) = True Then
            ' The upper bound of 52 is inclusive, so 52 passes and 52.1 fails.
            If decValue < 0 _
            Or decValue > 52 Then
                ValidationErrors.Push( _
                    item:=New BaseFramework.ValidationItem(mstrName, _
                                            "Operating schedule weeks should be between 0 and 52 hours.", _
                                            -1, _
                                            BaseFramework.BaseEquipmentType.NONE))
                boolIsValid = False
            End If
        Else
            ValidationErrors.Push( _
                item:=New BaseFramework.ValidationItem(mstrName, _
                                       "Operating schedule weeks are invalid.", _
                                       -1, _
                                       BaseFramework.BaseEquipmentType.NONE))
            boolIsValid = False
        End If
        ' True only if none of the three fields pushed an error in this call, whatever errors were
        ' already on the stack.
        Return boolIsValid
    End Function
End Class
End Namespace
