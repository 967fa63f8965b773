' A curve whose points live in a DataTable and are shown through an EnumerableDataSource of
' DataRow. XColumnName and YColumnName name the axis columns, and GetYAtX reads a y value for an
' x.
Imports Microsoft.Research.DynamicDataDisplay.DataSources
Imports System
Imports System.Data

Namespace HeatExchange.PinchII.NetworkForm.ClientModel
    Public Interface ICurve
        Inherits IDisposable

        ReadOnly Property DataSource As EnumerableDataSource(Of DataRow)

        Property Name As String
        Property Points As DataTable
        Function GetYAtX(ByVal x As Double) As Double

        ReadOnly Property XColumnName As String
        ReadOnly Property YColumnName As String

    End Interface
End Namespace
