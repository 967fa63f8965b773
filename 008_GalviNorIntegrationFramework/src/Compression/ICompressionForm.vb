Namespace Compression

    ''' <summary>
    ''' A form of the compressed-air module; the controller finds its open forms by this.
    ''' </summary>
    Public Interface ICompressionForm
    End Interface

End Namespace
