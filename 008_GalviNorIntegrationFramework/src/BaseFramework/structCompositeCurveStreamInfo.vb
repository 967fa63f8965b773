' Holds one stream's entry for composite-curve work: its name, a copy of the stream, a position
' index and a pinch-point collection. The XmlType attribute gives it the serialized type name
' structCompositeCurveStreamInfoPinch1.
Imports System.Xml.Serialization
Imports GalviNor.Util.CustomFunctions
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.PinchI

Namespace BaseFramework

<XmlType(TypeName:="structCompositeCurveStreamInfoPinch1")>
Public Structure structCompositeCurveStreamInfo
    Dim Name As String
    Dim Stream As ProcessStream
    Dim Index As Integer

    Dim PinchPoints As PinchPoint.PinchPointCollection


    Public Sub New(ByVal objStream As ProcessStream, ByVal intIndex As Integer)

        Stream = New ProcessStream(objStream, True)
        If Stream IsNot Nothing Then
            Name = Stream.Name
        End If
        Index = intIndex
        PinchPoints = New PinchPoint.PinchPointCollection
    End Sub
    ''' <summary>
    ''' Fields are assigned directly, so Stream refers to the same object as the source's rather
    ''' than to a fresh copy.
    ''' </summary>
    Public Sub New(ByVal [struct] As structCompositeCurveStreamInfo)
        Name = [struct].Name
        Stream = [struct].Stream
        Index = [struct].Index
        PinchPoints = [struct].PinchPoints
    End Sub
End Structure

End Namespace
