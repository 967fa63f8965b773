' Stands in for the WinForms charting library under Mono: printing of a chart.
Imports System.Drawing
Imports System.Drawing.Printing

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>Prints the chart on one page, scaled into the page margins.</summary>
    Public Class PrintingManager
        Private ReadOnly mChart As Chart

        Friend Sub New(ByVal chart As Chart)
            mChart = chart
        End Sub

        Public Sub PrintPreview()
            Using document As New PrintDocument(), dialog As New PrintPreviewDialog()
                AddHandler document.PrintPage, AddressOf PrintPage
                dialog.Document = document
                dialog.ShowDialog()
            End Using
        End Sub

        Private Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
            Dim size As New Size(Math.Max(1, mChart.Width), Math.Max(1, mChart.Height))
            Dim scale As Single = Math.Min(e.MarginBounds.Width / CSng(size.Width), e.MarginBounds.Height / CSng(size.Height))
            e.Graphics.TranslateTransform(e.MarginBounds.Left, e.MarginBounds.Top)
            e.Graphics.ScaleTransform(scale, scale)
            mChart.Render(e.Graphics, size)
            e.HasMorePages = False
        End Sub
    End Class

End Namespace
