Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger

Namespace BaseFramework.WpfBinding.Converter
''' <summary>
''' Class to determine the opacity of the up and down arrows of an exchanger.
''' </summary>
''' <remarks></remarks>
Public Class UpDownArrowVisibilityConverter
    'Flag used to indicate if the row controlled resides in the row of the stream or of the parent stream.
    Implements IMultiValueConverter
    Private mboolUpOneLevel As Boolean
#Region " Properties "
    ''' <summary>
    ''' value used to indicate if the down button needs to move up one level.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UpOneLevel() As Boolean
        Get
            Return mboolUpOneLevel
        End Get
        Set(ByVal value As Boolean)
            mboolUpOneLevel = value
        End Set
    End Property
#End Region

#Region " Methods "
    ''' <summary>
    ''' Returns an opacity, 0.0 or 1.0, not a Visibility, so a faded arrow keeps its place in the
    ''' layout. Values are matched by type.
    ''' </summary>
    Public Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
        Dim HRExchanger As AHRExchanger = Nothing
        Dim HRStream As HeatRecoveryStream = Nothing
        For Each obj As Object In values
            If (TypeOf (obj) Is AHRExchanger) Then
                HRExchanger = obj
            ElseIf (TypeOf (obj) Is HeatRecoveryStream) Then
                HRStream = obj
            End If
        Next
        If (HRExchanger Is Nothing Or HRStream Is Nothing) Then Return 0.0
        ' An empty stream fades the arrow before First or Last is read.
        If (HRStream.Exchangers.Count < 1) Then Return 0.0
        ' With UpOneLevel set, the arrow fades on the stream's last exchanger. Otherwise it fades
        ' on the first.
        If (Me.mboolUpOneLevel = True) Then
            If (HRStream.Exchangers.Last IsNot Nothing) Then
                If (HRStream.Exchangers.Last.Value.Equals(HRExchanger)) Then Return 0.0
            End If

        Else
            If (HRStream.Exchangers.First IsNot Nothing) Then
                If (HRStream.Exchangers.First.Value.Equals(HRExchanger)) Then Return 0.0
            End If
            ' In a FeedwaterStream, the exchanger directly after the first one also gets a faded
            ' arrow.
            If (HRExchanger.Previous IsNot Nothing AndAlso HRExchanger.Previous.Equals(HRStream.Exchangers.First.Value) And TypeOf (HRStream) Is BoilerStreams.FeedwaterStream) Then Return 0.0
        End If


        Return 1.0
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        Return Nothing
    End Function
#End Region


End Class
End Namespace
