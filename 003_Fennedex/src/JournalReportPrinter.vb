' Prints a cash-journal table of per-doctor payments on A4 portrait pages, sent to one named
' printer. Print resets the row cursor and starts the job, and the print system then raises
' PrintPage once per page. Each DrawPage call resumes from _rowIndex, so that field carries
' progress between pages. The title block appears only while the cursor is at zero, and column
' headers repeat on every page. Rows are read by position: date, doctor, type, treatment,
' quantity, amount paid, agent.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Data

Public Class JournalReportPrinter

    Private ReadOnly _rows As DataTable
    Private ReadOnly _dateText As String
    Private ReadOnly _agentText As String
    Private ReadOnly _printerName As String

    ''' <summary>
    ''' Index of the next row to print. It persists across PrintPage events, and a value of zero
    ''' also marks the first page.
    ''' </summary>
    Private _rowIndex As Integer = 0

    Public Sub New(rows As DataTable, dateText As String, agentText As String, printerName As String)
        _rows = rows
        _dateText = dateText
        _agentText = agentText
        _printerName = printerName
    End Sub

    Public Sub Print()
        ' Resetting here lets the same instance print again after an earlier job moved the cursor
        ' to the end.
        _rowIndex = 0

        Dim pd As New PrintDocument()
        pd.PrinterSettings.PrinterName = _printerName

        ' A4 in hundredths of inch using PaperSize, portrait
        pd.DefaultPageSettings.PaperSize = New PaperSize("A4", 827, 1169) ' 210 x 297 mm in 1/100 inch
        pd.DefaultPageSettings.Landscape = False
        pd.DefaultPageSettings.Margins = New Margins(40, 40, 40, 40)

        AddHandler pd.PrintPage, AddressOf DrawPage

        pd.Print()
    End Sub

    Private Sub DrawColumnHeaders(g As Graphics,
                              bounds As Rectangle,
                              ByRef y As Single,
                              colDate As Single,
                              colMed As Single,
                              colType As Single,
                              colTrt As Single,
                              colQte As Single,
                              colTotal As Single,
                              colAgent As Single,
                              fontHeader As Font)

        ' En-têtes de colonnes
        g.DrawString("Date", fontHeader, Brushes.Black, colDate, y)
        g.DrawString("Médecin", fontHeader, Brushes.Black, colMed, y)
        g.DrawString("Type", fontHeader, Brushes.Black, colType, y)
        g.DrawString("Traitement", fontHeader, Brushes.Black, colTrt, y)
        g.DrawString("Qté", fontHeader, Brushes.Black, colQte, y)
        g.DrawString("Total Versé", fontHeader, Brushes.Black, colTotal, y)
        g.DrawString("Agent", fontHeader, Brushes.Black, colAgent, y)

        ' Header text gets 16 units and the rule 4 more, so the caller's y, passed ByRef, moves
        ' down 20 in total.
        y += 16

        ' Ligne sous l'en-tête
        g.DrawLine(Pens.Black, bounds.Left, y, bounds.Right, y)
        y += 4
    End Sub



    Private Sub DrawPage(sender As Object, e As PrintPageEventArgs)
        Dim g = e.Graphics
        Dim bounds = e.MarginBounds
        Dim y As Single = bounds.Top

        Using fontTitle As New Font("Arial", 13, FontStyle.Bold),
              fontNormal As New Font("Arial", 9, FontStyle.Regular),
              fontHeader As New Font("Arial", 8, FontStyle.Bold),
              fontRow As New Font("Arial", 8, FontStyle.Regular)

        ' Titre + infos en-tête uniquement sur la première page
        If _rowIndex = 0 Then
            g.DrawString("Journal Caisse Par Médecin", fontTitle, Brushes.Black, bounds.Left, y)
            y += 22

            g.DrawString("Date : " & _dateText, fontNormal, Brushes.Black, bounds.Left, y)
            g.DrawString("Agent : " & _agentText, fontNormal, Brushes.Black, bounds.Left + 250, y)
            y += 20

            g.DrawLine(Pens.Black, bounds.Left, y, bounds.Right, y)
            y += 8
        End If

        ' Largeurs des colonnes
        Dim width As Single = bounds.Width
        Dim colDate As Single = bounds.Left
        ' Each column starts where the previous one ends, using fractions of the printable width
        ' that add up to 0.85, which leaves the last 15% for the agent. With a width of 747,
        ' Médecin starts about 82 units right of the margin.
        Dim colMed As Single = colDate + width * 0.11F
        Dim colType As Single = colMed + width * 0.15F
        Dim colTrt As Single = colType + width * 0.12F
        Dim colQte As Single = colTrt + width * 0.27F
        Dim colTotal As Single = colQte + width * 0.07F
        Dim colAgent As Single = colTotal + width * 0.13F

        ' En-têtes
        DrawColumnHeaders(g, bounds, y, colDate, colMed, colType, colTrt, colQte, colTotal, colAgent, fontHeader)

        ' Lignes
        While _rowIndex < _rows.Rows.Count
            Dim r = _rows.Rows(_rowIndex)
            Dim traitement As String = Convert.ToString(r(3))

            ' On mesure la hauteur nécessaire
            Dim sizeTrt As SizeF = g.MeasureString(traitement, fontRow, CInt(width * 0.27F))
            ' Treatment text wraps inside its 27% column, so the row height follows its measured
            ' height, with 14 as a floor for short text. Each row then advances y by that height
            ' plus 3.
            Dim lineHeight As Single = Math.Max(sizeTrt.Height, 14)

            ' Si la ligne ne tient plus sur la page → page suivante
            If y + lineHeight > bounds.Bottom Then
                e.HasMorePages = True
                Return
            End If

            g.DrawString(CStr(r(0)), fontRow, Brushes.Black, colDate, y)
            ' Convert.ToString turns a DBNull cell into an empty string instead of throwing.
            g.DrawString(Convert.ToString(r(1)), fontRow, Brushes.Black, colMed, y)
            g.DrawString(Convert.ToString(r(2)), fontRow, Brushes.Black, colType, y)
            g.DrawString(traitement, fontRow, Brushes.Black, New RectangleF(colTrt, y, width * 0.27F, sizeTrt.Height))
            g.DrawString(Convert.ToString(r(4)), fontRow, Brushes.Black, colQte, y)
            g.DrawString(FormatMontant(r(5)), fontRow, Brushes.Black, colTotal, y)
            g.DrawString(Convert.ToString(r(6)), fontRow, Brushes.Black, colAgent, y)

            y += lineHeight + 3
            _rowIndex += 1
        End While

        ' Plus de lignes → fin
        e.HasMorePages = False
        End Using
    End Sub


    Private Function FormatMontant(v As Object) As String
        Dim m As Decimal = 0
        ' If parsing fails, m is 0, so a null or non-numeric amount prints as 0.00. N2 adds two
        ' decimals and the current culture's group separator, for example 1,234.50 under en-US.
        Decimal.TryParse(Convert.ToString(v), m)
        Return m.ToString("N2")
    End Function

End Class
