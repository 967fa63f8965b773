' Holds the settings shared by measure-formatting converters: whether to show the unit symbol, the
' number of decimals, a numeric format string, a unit lookup delegate, an equipment type and a
' field index. This class only stores them, and derived converters read the protected fields
' directly. Dispose drops the delegate so the converter no longer refers to its target.
Imports System.Windows
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.Controller

Namespace BaseFramework.WpfBinding.Converter

    Public MustInherit Class AbstractMeasureConverter
        Implements IDisposable

        Protected mboolDisplayUnitSymbol As Boolean = False
        Protected mintDecimalPrecision As Integer = 1
        ''' <summary>
        ''' Nothing by default, and set back to Nothing by Dispose.
        ''' </summary>
        Protected mfctGetUnitFor As GalviNor.Integration.Framework.BaseFramework.Controller.AUnitManager.GetUnitForDelegate = Nothing
        Protected mobjEquipmentType As BaseEquipmentType = BaseEquipmentType.NONE
        Protected mintField As Integer = -1
        ''' <summary>
        ''' Empty means there is no format string; EnergyCostMultiConverter then falls back to
        ''' FormatNumber with the decimal precision.
        ''' </summary>
        Protected mstrStringFormat As String = ""

        Public Property DisplayUnitSymbol As Boolean
            Get
                Return mboolDisplayUnitSymbol
            End Get
            Set(ByVal value As Boolean)
                mboolDisplayUnitSymbol = value
            End Set
        End Property

        Public Property DecimalPrecision As Integer
            Get
                Return mintDecimalPrecision
            End Get
            Set(ByVal value As Integer)
                mintDecimalPrecision = value
            End Set
        End Property

        Public Property EquipmentType As BaseEquipmentType
            Get
                Return mobjEquipmentType
            End Get
            Set(ByVal value As BaseEquipmentType)
                mobjEquipmentType = value
            End Set
        End Property

        Public Property Field As Integer
            Get
                Return mintField
            End Get
            Set(ByVal value As Integer)
                mintField = value
            End Set
        End Property

        Public Property GetUnitFor As AUnitManager.GetUnitForDelegate
            Get
                Return mfctGetUnitFor
            End Get
            Set(ByVal value As AUnitManager.GetUnitForDelegate)
                mfctGetUnitFor = value
            End Set
        End Property

        Public Property StringFormat As String
            Get
                Return mstrStringFormat
            End Get
            Set(ByVal value As String)
                mstrStringFormat = value
            End Set
        End Property

        ''' <summary>
        ''' Creates a fresh DependencyObject on each read and asks WPF whether it is in design mode,
        ''' which is true inside a XAML designer and false at run time.
        ''' </summary>
        Protected ReadOnly Property IsInDesignerMode As Boolean
            Get
                Return System.ComponentModel.DesignerProperties.GetIsInDesignMode(New DependencyObject())
            End Get
        End Property


#Region " IDisposable Support "
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' The flag makes the cleanup run only once; later calls just set it again.
            If Not Me.disposedValue Then
                If disposing Then
                End If

                ' Runs whatever the value of disposing.
                mfctGetUnitFor = Nothing
            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            ' No finalizer is declared here, so this only matters for a derived class that adds
            ' one.
            GC.SuppressFinalize(Me)
        End Sub

#End Region

    End Class

End Namespace
