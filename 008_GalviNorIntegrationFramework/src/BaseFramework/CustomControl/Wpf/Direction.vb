Namespace BaseFramework.CustomControl.Wpf

    ''' <summary>
    ''' Way an arrow of the WPF controls points.
    ''' </summary>
    Public Enum Direction
        Up
        Down
        Left
        Right
    End Enum

End Namespace
