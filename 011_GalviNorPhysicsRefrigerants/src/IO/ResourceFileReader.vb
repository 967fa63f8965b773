' Turns comma-separated tables embedded in the assembly into lists of Point for the interpolation
' services. Each overload opens the resource and reads it line by line until Peek reports the end.
' It keeps only lines whose checked columns all parse as invariant-culture numbers and maps the
' chosen columns onto a Point; a line with text in a checked column fails TryParse and is dropped.
' The overloads differ only in which columns become W, X, Y and Z. InterpolationHelper calls them
' and holds their results in its module fields.
Option Explicit On
Option Strict On
Imports System.Globalization
Imports GalviNor.Physics.Refrigerants.Interpolation


Namespace IO
''' <summary>
''' Files are embedded resources named "GalviNor.Physics.Refrigerants." plus fileName. An unknown
''' name yields no stream and the StreamReader constructor throws.
''' </summary>
Public Module ResourceFileReader
    ' The tables are written with a dot for decimals, whatever the user's culture.
    Private Const NumberStyle As NumberStyles = NumberStyles.Float Or NumberStyles.AllowThousands

    ''' <summary>
    ''' Column 0 becomes X, column 1 becomes Y and column 2 becomes Z, with W left NaN; the row
    ''' "1.5,20,300" gives Point(1.5, 20, 300).
    ''' </summary>
    Function LoadPointsFromFile(ByVal fileName As String) As List(Of Point)
        Using stream As New System.IO.StreamReader(Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(String.Concat("GalviNor.Physics.Refrigerants.", fileName)))
        Dim listeDePoints As New List(Of Point)
        Dim row As String()
        Dim doubleValue As Double
        Dim newPoint As Point
        While stream.Peek <> -1
            ' Splits on commas only, with no quoting. Values parse in the invariant culture.
            row = stream.ReadLine.Split(",".ToCharArray)

            ' And does not short-circuit, so all three TryParse calls always run and doubleValue
            ' only receives scratch results; the kept values are parsed again below. A line with
            ' fewer than three fields throws IndexOutOfRangeException rather than being skipped.
            If Double.TryParse(row(0), NumberStyle, CultureInfo.InvariantCulture, doubleValue) And Double.TryParse(row(1), NumberStyle, CultureInfo.InvariantCulture, doubleValue) And Double.TryParse(row(2), NumberStyle, CultureInfo.InvariantCulture, doubleValue) Then
                newPoint = New Point(Double.Parse(row(0), CultureInfo.InvariantCulture), Double.Parse(row(1), CultureInfo.InvariantCulture), Double.Parse(row(2), CultureInfo.InvariantCulture))
                listeDePoints.Add(newPoint)
            End If
        End While
        ' Returning inside Using still disposes the reader and the resource stream under it.
        Return listeDePoints
        End Using
    End Function

    ''' <summary>
    ''' X comes from column 0 and Y from column 2, but Z comes from column rowNumber, so one table
    ''' can serve several properties; column 1 is neither read nor checked, and rowNumber must be a
    ''' valid index on every line.
    ''' </summary>
    Function LoadPointsFromFile(ByVal fileName As String, ByVal rowNumber As Integer) As List(Of Point)
        Using stream As New System.IO.StreamReader(Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(String.Concat("GalviNor.Physics.Refrigerants.", fileName)))
        Dim listeDePoints As New List(Of Point)
        Dim row As String()
        Dim doubleValue As Double
        Dim newPoint As Point
        While stream.Peek <> -1
            row = stream.ReadLine.Split(",".ToCharArray)

            If Double.TryParse(row(0), NumberStyle, CultureInfo.InvariantCulture, doubleValue) And Double.TryParse(row(2), NumberStyle, CultureInfo.InvariantCulture, doubleValue) And Double.TryParse(row(rowNumber), NumberStyle, CultureInfo.InvariantCulture, doubleValue) Then
                newPoint = New Point(Double.Parse(row(0), CultureInfo.InvariantCulture), Double.Parse(row(2), CultureInfo.InvariantCulture), Double.Parse(row(rowNumber), CultureInfo.InvariantCulture))
                listeDePoints.Add(newPoint)
            End If
        End While
        Return listeDePoints
        End Using
    End Function

    ''' <summary>
    ''' Builds four-value points: W from column 2, then X, Y and Z from the three given columns in
    ''' that order. With columns 3, 4 and 5, the row "1,2,7,10,20,30" gives W=7, X=10, Y=20, Z=30.
    ''' </summary>
    Function LoadPointsFromFile(ByVal fileName As String, ByVal rowNumber1 As Integer, ByVal rowNumber2 As Integer, ByVal rowNumber3 As Integer) As List(Of Point)
        Using stream As New System.IO.StreamReader(Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(String.Concat("GalviNor.Physics.Refrigerants.", fileName)))
        Dim listeDePoints As New List(Of Point)
        Dim row As String()
        Dim doubleValue As Double
        Dim newPoint As Point
        While stream.Peek <> -1
            row = stream.ReadLine.Split(",".ToCharArray)

            ' Only the three chosen columns are checked. Column 2 is parsed below without a check,
            ' so every kept row needs a number there or Double.Parse throws FormatException.
            If Double.TryParse(row(rowNumber1), NumberStyle, CultureInfo.InvariantCulture, doubleValue) And Double.TryParse(row(rowNumber2), NumberStyle, CultureInfo.InvariantCulture, doubleValue) And Double.TryParse(row(rowNumber3), NumberStyle, CultureInfo.InvariantCulture, doubleValue) Then
                newPoint = New Point(Double.Parse(row(2), CultureInfo.InvariantCulture), Double.Parse(row(rowNumber1), CultureInfo.InvariantCulture), Double.Parse(row(rowNumber2), CultureInfo.InvariantCulture), Double.Parse(row(rowNumber3), CultureInfo.InvariantCulture))
                listeDePoints.Add(newPoint)
            End If
        End While
        Return listeDePoints
        End Using
    End Function
End Module
End Namespace
