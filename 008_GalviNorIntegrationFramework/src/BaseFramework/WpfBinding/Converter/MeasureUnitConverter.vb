Imports System.Windows
Imports System.Windows.Data
Imports System.ComponentModel
Imports GalviNor.Units
Imports GalviNor.Util

Namespace BaseFramework.WpfBinding.Converter
''' <summary>
''' Shows a unit symbol with optional prefix, suffix and parentheses. ConvertBack turns an edited
''' symbol into a unit, starting from the current one.
''' </summary>
Public Class MeasureUnitConverter
    Implements IValueConverter, IDisposable

#Region " Attributes "
    Protected mobjUnit As AUnit
    Protected mboolDisplayParenthesis As Boolean = False

#End Region

#Region " Properties "

    ''' <summary>
    ''' Gets or Sets if the parenthesis get displayed around the unit
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DisplayParenthesis() As Boolean
        Get
            Return mboolDisplayParenthesis
        End Get
        Set(ByVal value As Boolean)
            mboolDisplayParenthesis = value
        End Set
    End Property


    ''' <summary>
    ''' Gets or sets a text to appear before the unit and amount.
    ''' Can be used to say <PREFIX> <AMOUNT> <UNIT>.
    ''' </summary>        ''' 
    Public Property Prefix() As String = ""


    ''' <summary>
    ''' Gets or sets the Suffix of the mesure.
    ''' Default = "" 
    ''' </summary>        ''' 
    Public Property Suffix() As String = ""

    ''' <summary>
    ''' Gets or sets the Measured Unit that will be displayed
    ''' </summary>        ''' 
    Public Property DefaultUnit() As AUnit
        Get
            Return mobjUnit
        End Get
        Set(ByVal value As AUnit)
            mobjUnit = value
        End Set
    End Property
#End Region

#Region " Methods "

    Public Overridable Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        Dim strSymbol = ""
        ' The design-time preview uses DefaultUnit, or the placeholder symbol when DefaultUnit is
        ' not set.
        If (DesignerProperties.GetIsInDesignMode(New DependencyObject()) = True) Then
            If DefaultUnit IsNot Nothing Then
                strSymbol = DefaultUnit.Symbol
            Else
                strSymbol = "°X"
            End If
            If DisplayParenthesis = True Then Return "(" & Prefix & strSymbol & Suffix & ")"
            Return Prefix & strSymbol & Suffix
        End If
        Dim strReturnValue As String = ""
        ' A bound AUnit is kept in mobjUnit and is used by later calls as well.
        If TypeOf (value) Is String Then
            strSymbol = value
        ElseIf TypeOf (value) Is AUnit Then
            mobjUnit = value
        End If
        ' With neither a unit nor a symbol, only prefix and suffix are shown, e.g. "()" when
        ' parentheses are on and both are empty.
        If mobjUnit Is Nothing And UtilModule.IsNullOrEmptyString(strSymbol) Then
            If mboolDisplayParenthesis = True Then strReturnValue = "(" & Prefix & Suffix & ")" Else strReturnValue = Prefix & Suffix
            Return strReturnValue
        End If

        Dim strUnitSymbol As String = ""
        If mobjUnit IsNot Nothing Then strUnitSymbol = mobjUnit.Symbol Else strUnitSymbol = strSymbol
        ' The displayed symbol comes from the stored unit when there is one, even when a String was bound.
        If mboolDisplayParenthesis = True Then strReturnValue = "(" & Prefix & strUnitSymbol & Suffix & ")" Else strReturnValue = Prefix & strUnitSymbol & Suffix
        Return strReturnValue
    End Function

    ''' <summary>
    ''' Requires a current unit, which SymbolToUnit receives together with the edited symbol. The
    ''' result replaces the stored unit and is pushed back.
    ''' </summary>
    Public Overridable Function ConvertBack(ByVal value As Object, ByVal targetTypes As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Dim meValue As Object = Binding.DoNothing
        If TypeOf (value) IsNot String Then Return meValue
        If mobjUnit Is Nothing Then Return meValue
        mobjUnit = UnitUtil.SymbolToUnit(value, mobjUnit)
        meValue = mobjUnit
        Return meValue
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
            ' The unit reference is dropped on the first call only, whether or not disposing.
            mobjUnit = Nothing
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

End Class
End Namespace
