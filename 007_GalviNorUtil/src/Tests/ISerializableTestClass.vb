Option Explicit On
Option Infer Off
Option Strict On

Namespace Tests

    ''' <summary>
    ''' Interface: a class that inherit ISerializableTestClass, must have a SerializationTest() implemented
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Interface ISerializableTestClass

        ''' <summary>
        ''' Run SerializationTest Function.
        ''' Does: CreateNewTemporaryFilenameWithCorrectExtension()
        ''' Does: SaveXmlToDisk()
        ''' Does: FileExists()
        ''' Does: Load correctly
        ''' Does: Serialize correctly some nested objects
        ''' Does: Deserialize while include description attributes
        ''' Does: Delete filename
        ''' </summary>
        ''' <remarks>
        ''' 2013-08-09 - Revision
        ''' </remarks>
        Sub SerializationTest()

    End Interface

End Namespace
