' Multi-value converter whose Convert returns Collapsed whatever values are bound, and whose
' ConvertBack returns Nothing. A GetHeatingEquipmentDelegate can be assigned through a write-only
' property. Dispose releases that delegate once, guarded by disposedValue.
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery

Namespace BaseFramework.WpfBinding.Converter
''' <summary>
''' Class to identify if we want to use Exchanger values or equipment values.
''' </summary>
''' <remarks></remarks>
Public Class UseNTUVisibilityConverter
    Implements IMultiValueConverter
    Implements IDisposable
    ''' <summary>
    ''' Holds the delegate assigned through the write-only property until Dispose sets it to
    ''' Nothing.
    ''' </summary>
    Private mfctGetHeatingEquipment As HeatRecoveryDelegates.GetHeatingEquipmentDelegate = Nothing

#Region "Properties"
    Public WriteOnly Property GetHeatingEquipmentDelegate() As HeatRecoveryDelegates.GetHeatingEquipmentDelegate
        Set(ByVal value As HeatRecoveryDelegates.GetHeatingEquipmentDelegate)
            mfctGetHeatingEquipment = value
        End Set
    End Property
#End Region

#Region " Methods "

    Public Function Convert(ByVal values() As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
        ' The bound values are not examined, so every binding shows Collapsed.
        Return Windows.Visibility.Collapsed

    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        Return Nothing
    End Function

#Region "idisposable"
    ''' <summary>
    ''' Makes repeated Dispose calls do nothing after the first.
    ''' </summary>
    Private disposedValue As Boolean
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If

            ' The delegate is cleared on both the disposing and the non-disposing path.
            mfctGetHeatingEquipment = Nothing
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Cleanup has already run, so finalization is suppressed for this object.
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region


End Class
End Namespace
