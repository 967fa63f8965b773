' Entry points that read embedded tables through ResourceFileReader, keep the point lists in
' module fields and hand them to an interpolation service. The two super-critical functions share
' one SuperCriticalInterpolationService instance, whose corner and SelectedPoint fields are
' overwritten on each call. The sub-critical function builds a new SubCriticalInterpolationService
' each time. Module fields live as long as the process, so a loaded table stays in memory after
' first use.
Option Explicit On
Option Strict On
Imports GalviNor.Physics.Refrigerants.IO
Namespace Interpolation
Public Module InterpolationHelper
    Private _SuperCriticalInterpolation As New SuperCriticalInterpolationService
    Private listeDePointsR744SuperCritical As List(Of Point)
    Private listeDePointsR744GenericSuperCritical As List(Of Point)
    Private listeDePointsR744Cg3 As List(Of Point)
    ''' <summary>
    ''' Starts at 0; a first call with rowNumber 0 still loads, because the list is still Nothing.
    ''' </summary>
    Private _CurrentRowNumber As Integer

    Public Function InterpolateR744SuperCricital(ByVal X As Double, ByVal Y As Double, ByVal rowNumber As Integer) As Double
        ' The table is read again whenever rowNumber differs from the previous call, so
        ' alternating between two columns reads the resource on every call.
        If listeDePointsR744SuperCritical Is Nothing Or Not _CurrentRowNumber = rowNumber Then
            _CurrentRowNumber = rowNumber
            listeDePointsR744SuperCritical = ResourceFileReader.LoadPointsFromFile("DataSuperSatCO2points.csv", rowNumber)
        End If
        Return _SuperCriticalInterpolation.Interpolate(X, Y, listeDePointsR744SuperCritical)

    End Function

    ''' <summary>
    ''' KnowProperty1 is matched against the values of column Property1ColumnNumber as X and
    ''' KnowProperty2 against column Property2ColumnNumber as Y. The desired column becomes Z, and
    ''' column 2 becomes W, the line tag that DoubleInterpolate groups by.
    ''' </summary>
    Public Function InterpolateR744SuperCricitalGeneric(ByVal KnowProperty1 As Double, ByVal KnowProperty2 As Double, ByVal Property1ColumnNumber As Integer, ByVal Property2ColumnNumber As Integer, ByVal DesiredPropertyRowNumber As Integer) As Double
        Dim lastProperty1ColumnNumber As Integer = Integer.MinValue
        Dim lastProperty2ColumnNumber As Integer = Integer.MinValue
        Dim lastDesirredPropertyRowNumber As Integer = Integer.MinValue
        If listeDePointsR744GenericSuperCritical Is Nothing Or Not lastProperty1ColumnNumber = Property1ColumnNumber _
            Or Not lastProperty2ColumnNumber = Property2ColumnNumber Or Not lastDesirredPropertyRowNumber = DesiredPropertyRowNumber Then

            lastProperty1ColumnNumber = Property1ColumnNumber
            lastProperty2ColumnNumber = Property2ColumnNumber
            lastDesirredPropertyRowNumber = DesiredPropertyRowNumber
            listeDePointsR744GenericSuperCritical = ResourceFileReader.LoadPointsFromFile("DataSuperSatCO2points.csv", Property1ColumnNumber, Property2ColumnNumber, DesiredPropertyRowNumber)

        End If
        Return _SuperCriticalInterpolation.DoubleInterpolate(KnowProperty1, KnowProperty2, listeDePointsR744GenericSuperCritical)

    End Function

    Public Function InterpolateR744Cg3(ByVal X As Double, ByVal Y As Double) As Double
        ' Loaded once and never reloaded; columns 0, 1 and 2 become X, Y and Z.
        If listeDePointsR744Cg3 Is Nothing Then
            listeDePointsR744Cg3 = ResourceFileReader.LoadPointsFromFile("DataOfConductivitySubcritical.csv")
        End If
        Dim SubCriticalInterpolation As New SubCriticalInterpolationService
        Return SubCriticalInterpolation.Interpolate(X, Y, listeDePointsR744Cg3)
    End Function
End Module

End Namespace
