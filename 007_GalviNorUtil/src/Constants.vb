Imports System.Drawing

''' <summary>
''' Look shared by every form of the application: default font and the fore colors that tell a
''' valid input from an invalid one. Font and Color cannot be declared Const, so these are
''' read-only fields.
''' </summary>
Public Module Constants

    ''' <summary>
    ''' Font given to every form and user control (DefaultBehavior.InitializeForm).
    ''' </summary>
    Public ReadOnly DEFAULT_FONT As Font = New Font("Tahoma", 8.0!, FontStyle.Regular, GraphicsUnit.Point)

    ''' <summary>
    ''' Fore color of an input whose value is missing or out of range. A named color does not
    ''' equal the same ARGB value made with Color.FromArgb, so controls are set from this field.
    ''' </summary>
    Public ReadOnly INVALID_FORECOLOR As Color = Color.Red

    ''' <summary>
    ''' Fore color of a valid input.
    ''' </summary>
    Public ReadOnly VALID_FORECOLOR As Color = Color.Black

End Module
