' Shows an energy unit's symbol as text with an optional prefix, suffix and parentheses, and maps
' edited symbol text back to a unit. A unit passed to Convert is remembered in mobjUnit, the field
' that DefaultUnit exposes. From then on its symbol is shown even when later values are plain
' strings. ConvertBack only works once a unit is stored, and it stores the unit it returns.
#Region " Imports "

Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows.Markup
Imports GalviNor.Units

#End Region

Namespace BaseFramework.WpfBinding.Converter

    Public Class EnergyCostUnitConverter
        Implements IValueConverter
        Implements IDisposable

#Region " Fields "

        ''' <summary>
        ''' Shared by DefaultUnit, Convert and ConvertBack; Dispose clears it.
        ''' </summary>
        Protected mobjUnit As EnergyCost.EnergyUnit
        Protected mboolDisplayParenthesis As Boolean = False

#End Region

#Region " Properties "

        Public Property DisplayParenthesis As Boolean
            Get
                Return Me.mboolDisplayParenthesis
            End Get
            Set(value As Boolean)
                Me.mboolDisplayParenthesis = value
            End Set
        End Property

        Public Property Prefix As String = ""

        Public Property Suffix As String = ""

        Public Property DefaultUnit As EnergyCost.EnergyUnit
            Get
                Return Me.mobjUnit
            End Get
            Set(value As EnergyCost.EnergyUnit)
                Me.mobjUnit = value
            End Set
        End Property


#End Region

#Region " Constructor "

        Public Sub New()
            MyBase.New()
        End Sub

#End Region

#Region " Methods "

        Public Overridable Function Convert(ByVal value As Object,
                                   ByVal targetType As Type,
                                   ByVal parameter As Object,
                                   ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert

            Dim strUnit As String = ""

            ' A string is shown only while no unit is stored; any other value type leaves just the
            ' stored unit.
            If TypeOf value Is String Then
                strUnit = CType(value, String)
            ElseIf TypeOf value Is EnergyCost.EnergyUnit Then
                mobjUnit = CType(value, EnergyCost.EnergyUnit)
            End If

            ' No stored unit and no string, for example a Nothing value, gives empty text without
            ' the prefix or suffix.
            If mobjUnit Is Nothing And GalviNor.Util.IsNullOrEmptyString(strUnit) Then
                Return ""
            End If

            Dim strResult As String = ""

            If mobjUnit IsNot Nothing Then
                strResult = mobjUnit.Symbol
            Else
                strResult = strUnit
            End If

            ' Example: Prefix "in ", an empty Suffix and parentheses on, with the string "X" and
            ' no stored unit, give "(in X)"; the prefix and suffix sit inside the parentheses.
            If mboolDisplayParenthesis Then
                Return "(" & Prefix & strResult & Suffix & ")"
            Else
                Return Prefix & strResult & Suffix
            End If

        End Function

        Public Overridable Function ConvertBack(
                      ByVal value As Object,
                      ByVal targetTypes As Type,
                      ByVal parameter As Object,
                      ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack

            Dim objResult As Object = Binding.DoNothing

            If Not TypeOf value Is String Then
                Return objResult
            End If

            ' Without a stored unit, the edit is not written back.
            If mobjUnit Is Nothing Then
                Return objResult
            End If

            ' The parsed unit replaces the stored one, so Convert shows it from now on.
            mobjUnit = EnergyCost.SymbolToUnit(CType(value, String))
            objResult = mobjUnit

            Return objResult

        End Function

#End Region

#Region "I Disposable Support"

        Private disposedValue As Boolean

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                End If

                ' Runs only once; the unit is dropped whatever the value of disposing.
                Me.mobjUnit = Nothing
            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

#End Region

    End Class

End Namespace
