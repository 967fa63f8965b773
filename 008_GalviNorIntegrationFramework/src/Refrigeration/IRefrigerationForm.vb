Namespace Refrigeration

    ''' <summary>
    ''' A form of the refrigeration module; the controller finds its open forms by this.
    ''' </summary>
    Public Interface IRefrigerationForm
    End Interface

End Namespace
