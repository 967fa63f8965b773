Imports System.Windows.Threading
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Util

Namespace Refrigeration


    ''' <summary>
    ''' Serializable, so every compressor it holds must also be serializable.
    ''' </summary>
    <Serializable>
    Public Class Compressors
        Inherits EquipmentList(Of Compressor)


        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(Compressors As Compressors)
            Me.New()
            ' A null source leaves the new set empty instead of throwing.
            If Compressors Is Nothing Then Exit Sub
            For Each item As Compressor In Compressors
                ' Each item is added as a new Compressor built from it, so this set never holds
                ' the same compressor instances as the source.
                Add(New Compressor(item, True))
            Next
        End Sub

        ''' <summary>
        ''' Serves as a hash function to get a hash code.
        ''' </summary>
        ''' <returns>
        ''' Returns an System.Int32. hash value for this object.
        ''' </returns>
        Public Overrides Function GetHashCode() As Integer
            Dim result = marrList.GetHashCode()
            For Each item As Compressor In marrList
                If Not item Is Nothing Then _
                    result = result Xor item.GetHashCode()
            Next
            Return result
        End Function

    End Class
End Namespace
