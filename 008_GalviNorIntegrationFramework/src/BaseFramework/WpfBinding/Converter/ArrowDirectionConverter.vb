' Turns a bound Direction into one of four arrow geometries supplied through its properties, for
' use where a path geometry is bound. It converts one way only and inherits the empty reverse
' conversion from AOneWayConverter. Each direction has its own property, and a property that was
' never set makes its direction produce Nothing.
#Region " Imports "

Imports System.Windows.Media
Imports System.Globalization
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl.Wpf

#End Region

Namespace BaseFramework.WpfBinding.Converter

    Public Class ArrowDirectionConverter
        Inherits AOneWayConverter

#Region " Fields "

        ''' <summary>
        ''' Nothing until set; a direction whose geometry was never set converts to Nothing, the
        ''' same as an unknown value.
        ''' </summary>
        Private mobjUpArrowPath As StreamGeometry
        Private mobjDownArrowPath As StreamGeometry
        Private mobjRightArrowPath As StreamGeometry
        Private mobjLeftArrowPath As StreamGeometry

#End Region

#Region " Properties "

        Public Property DownArrowPath As StreamGeometry
            Get
                Return mobjDownArrowPath
            End Get
            Set(value As StreamGeometry)
                mobjDownArrowPath = value
            End Set
        End Property

        Public Property UpArrowPath As StreamGeometry
            Get
                Return mobjUpArrowPath
            End Get
            Set(value As StreamGeometry)
                mobjUpArrowPath = value
            End Set
        End Property

        Public Property RightArrowPath As StreamGeometry
            Get
                Return mobjRightArrowPath
            End Get
            Set(value As StreamGeometry)
                mobjRightArrowPath = value
            End Set
        End Property

        Public Property LeftArrowPath As StreamGeometry
            Get
                Return mobjLeftArrowPath
            End Get
            Set(value As StreamGeometry)
                mobjLeftArrowPath = value
            End Set
        End Property


#End Region

#Region " Methods "

        ''' <summary>
        ''' The value is cast to Direction first, so a value that cannot be converted to that
        ''' enumeration throws instead of reaching Case Else.
        ''' </summary>
        Public Overrides Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object

            Select Case CType(value, Direction)
                Case Direction.Up
                    Return mobjUpArrowPath
                Case Direction.Down
                    Return mobjDownArrowPath
                Case Direction.Right
                    Return mobjRightArrowPath
                Case Direction.Left
                    Return mobjLeftArrowPath
                ' Covers values that cast to Direction but are none of the four named directions.
                Case Else
                    Return Nothing
            End Select

        End Function

#End Region

    End Class

End Namespace
