Namespace BaseFramework.CustomControl

    ''' <summary>
    ''' What InputBox.GetInputAndCaseType returns: the name typed and the cases (base, proposed)
    ''' to create it in. A cancelled box gives an empty name.
    ''' </summary>
    Public Structure StructInput
        Dim Name As String
        Dim IsBase As Boolean
        Dim IsProposed As Boolean
    End Structure

End Namespace
