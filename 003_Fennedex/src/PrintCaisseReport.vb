' Shows a maximized print preview of a single-page cash report. The page handler draws only the
' title at the top-left corner of the margin area.
Imports System.Drawing.Printing

Public Module PrintCaisseReport
    Private WithEvents PD As New Printing.PrintDocument

    Public Sub ImprimerCaisseReport()
        ' A4 portrait, marges 60
        PD.DefaultPageSettings.PaperSize = New PaperSize("A4", 827, 1169)
        PD.DefaultPageSettings.Margins = New Margins(60, 60, 60, 60)

        Using previewDialog As New PrintPreviewDialog()
            previewDialog.Document = PD
            previewDialog.WindowState = FormWindowState.Maximized
            previewDialog.ShowDialog()
        End Using
    End Sub

    Private Sub PD_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PD.PrintPage
        Dim G As Graphics = e.Graphics
        ' Titre du rapport
        Using fontTitre As New Font("Arial", 12, FontStyle.Bold)
            G.DrawString("RAPPORT DE CAISSE", fontTitre, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top)
        End Using

        e.HasMorePages = False
    End Sub
End Module
