''' <summary>
''' Row 0, column 0 holds the patient header. In each row, column 1 is the treatment and columns 2
''' to 4 are total, paid and remaining.
''' </summary>
Public Class BonVersReportPrinter

    Private ReadOnly _rows As DataTable
    Private ReadOnly _dateText As String
    Private ReadOnly _nextRdvText As String
    Private ReadOnly _logoPath As String
    Private ReadOnly _printerName As String
    Private ReadOnly _marginLeft As Integer
    Private ReadOnly _marginTop As Integer
    ''' <summary>
    ''' Survives between PrintPage calls so each new page resumes at the first undrawn row.
    ''' </summary>
    Private _rowIndex As Integer = 0

    Public Sub New(rows As DataTable, dateText As String, nextRdvText As String,
                   logoPath As String, printerName As String,
                   marginLeft As Integer, marginTop As Integer)
        _rows = rows
        _dateText = dateText
        _nextRdvText = nextRdvText
        _logoPath = logoPath
        _printerName = printerName
        _marginLeft = marginLeft
        _marginTop = marginTop
    End Sub

    ' ========== Méthode principale : A6 Portrait ==========
    Public Sub PrintA6()
        ' Remise à zéro des lignes à imprimer

        _rowIndex = 0

        ' A new PrintDocument per call means the handler is attached only once. Reprints start
        ' from row 0.
        Dim doc As New System.Drawing.Printing.PrintDocument()
        doc.PrinterSettings.PrinterName = _printerName
        ' PaperSize counts hundredths of an inch: 413 x 583 is 4.13 x 5.83 in, about 105 x 148 mm.
        doc.DefaultPageSettings.PaperSize = New Printing.PaperSize("A6", 413, 583) ' 105x148 mm
        doc.DefaultPageSettings.Landscape = False
        ' The order is left, right, top, bottom, so only left and top come from the caller.
        doc.DefaultPageSettings.Margins = New Printing.Margins(_marginLeft, 10, _marginTop, 10)

        AddHandler doc.PrintPage, AddressOf DrawA6Page
        doc.Print()
    End Sub

    ' ========== Méthode secondaire : Ticket 80mm ==========
    Public Sub PrintTicket()

        ' Remise à zéro des lignes à imprimer
        _rowIndex = 0

        Dim doc As New System.Drawing.Printing.PrintDocument()
        doc.PrinterSettings.PrinterName = _printerName

        ' 80mm en points 1mm = 3.937 points 
        Dim ticketWidth As Integer = 80 * 3.937
        ' In hundredths of an inch, 80 x 3.937 = 314.96, stored as 315. The height of 1200 is 12
        ' in, and longer lists continue on further pages.
        doc.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize("Ticket80mm", ticketWidth, 1200)
        doc.DefaultPageSettings.Margins = New Printing.Margins(10, 10, 10, 10)

        AddHandler doc.PrintPage, AddressOf DrawTicketPage
        doc.Print()
    End Sub

    ' ortion commune : en-tête patient lu depuis la DataTable
    ' On assume que la première ligne du DataTable contient : 
    ' - Patient + N° dossier dans la colonne "Traitement" (au format "Nom - 1234")
    ' Tu peux adapter si tu ajoutes des colonnes Patient / NumDossier dans le _rows.
    Private Function GetPatientHeaderText() As String
        If _rows.Rows.Count = 0 Then Return ""
        ' Only row 0 is read, and a DBNull there makes CStr throw.
        Dim header As String = CStr(_rows.Rows(0)(0))
        ' Format "NomPatient - Num" -> "Patient : NomPatient    N° Dossier : Num"
        Dim parts() As String = header.Split(New String() {" - "}, 2, StringSplitOptions.None)
        ' Split yields at most two parts, so "Dupont - 12 - A" gives "Dupont" and "12 - A".
        ' Without " - ", the whole text is the name and the dossier part is omitted.
        Dim nomP As String = parts(0).Trim()
        Dim numD As String = If(parts.Length > 1, parts(1).Trim(), "")
        Return "Patient : " & nomP & IIf(numD <> "", "     N° Dossier : " & numD, "")
    End Function

    ' ==================================================================
    '  DESSIN A6 PORTRAIT
    ' ==================================================================
    Private Sub DrawA6Page(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
        ' Every page repeats logo, date, title and patient header before resuming rows. The draw
        ' area is the margin box shrunk by 20 on each side.
        Dim g As Graphics = e.Graphics
        Dim PageB As Rectangle = System.Drawing.Rectangle.Inflate(e.MarginBounds, -20, -20)
        Dim y As Single = PageB.Top

        ' Polices
        Using fntTitre As New Font("Arial", 10, FontStyle.Bold),
              fntNormal As New Font("Arial", 8, FontStyle.Bold),
              fntHeader As New Font("Arial", 8, FontStyle.Bold),
              fntSmall As New Font("Arial", 7, FontStyle.Regular),
              fntNote As New Font("Arial", 6, FontStyle.Italic)

        ' --- Logo ---
        If System.IO.File.Exists(_logoPath) Then
            Using img As Image = Image.FromFile(_logoPath)
                g.DrawImage(img, PageB.Left, y, 80, 80)
            End Using
        End If

        ' Date à droite
        Dim dateW As SizeF = g.MeasureString(_dateText, fntSmall)
        g.DrawString(_dateText, fntSmall, Brushes.Black, PageB.Right - dateW.Width, y)

        y += 90

        ' --- Titre ---
        g.DrawString("Bon de Versement", fntTitre, Brushes.Black, PageB.Left, y)

        y += 22

        ' --- En-tête patient ---
        g.DrawString(GetPatientHeaderText(), fntNormal, Brushes.Black, PageB.Left, y)
        y += 20

        ' Ligne de séparation
        g.DrawLine(Pens.Black, PageB.Left, y, PageB.Right, y)
        y += 8

        ' --- Colonnes ---
        ' Traitement (gauche), Total, Versé, Reste (droite)
        Dim colW_Traitement As Single = PageB.Width * 0.45F
        Dim colW_Montants As Single = (PageB.Width - colW_Traitement) / 3
        Dim xTrait As Single = PageB.Left
        Dim xTotal As Single = PageB.Left + colW_Traitement
        Dim xVerse As Single = xTotal + colW_Montants
        Dim xReste As Single = xVerse + colW_Montants

        ' En-tétes de colonnes
        g.DrawString("Traitement", fntHeader, Brushes.Black, xTrait, y)
        g.DrawString("Total", fntHeader, Brushes.Black, xTotal, y)
        g.DrawString("Versé", fntHeader, Brushes.Black, xVerse, y)
        g.DrawString("Reste", fntHeader, Brushes.Black, xReste, y)
        y += 16
        g.DrawLine(Pens.Black, PageB.Left, y, PageB.Right, y)
        y += 4

        ' --- Lignes de soins ---
        Do While _rowIndex < _rows.Rows.Count
            Dim row As DataRow = _rows.Rows(_rowIndex)
            ' A DBNull treatment prints as empty text. Amounts go through FormatMontant.
            Dim trait As String = Convert.ToString(row(1))
            ' This is the treatment's height when wrapped to its column. A row takes at least 14
            ' units plus 4 of spacing.
            Dim nbLines As SizeF = g.MeasureString(trait, fntSmall, CInt(colW_Traitement))
            Dim lineH As Single = Math.Max(nbLines.Height, 14)

            ' Vérif saut de page
            If y + lineH > PageB.Bottom - 40 Then
                ' Reached when a row would come within 40 units of the bottom, keeping room for
                ' the separator and note. _rowIndex is not advanced, so that row opens the next
                ' page.
                e.HasMorePages = True
                Return
            End If

            g.DrawString(trait, fntSmall, Brushes.Black, New RectangleF(xTrait, y, colW_Traitement, nbLines.Height))
            g.DrawString(FormatMontant(row(2)), fntSmall, Brushes.Black, xTotal, y)
            g.DrawString(FormatMontant(row(3)), fntSmall, Brushes.Black, xVerse, y)
            g.DrawString(FormatMontant(row(4)), fntSmall, Brushes.Black, xReste, y)
            y += lineH + 4
            _rowIndex += 1
        Loop

        y += 10
        g.DrawLine(Pens.Black, PageB.Left, y, PageB.Right, y)
        y += 8

        ' --- Note prochain RDV ---
        g.DrawString(_nextRdvText, fntNote, Brushes.Black, PageB.Left, y)

        ' Reached only after all rows are drawn, so the note appears on the last page only.
        e.HasMorePages = False
        End Using
    End Sub

    ' ==================================================================
    '  DESSIN TICKET 80mm
    ' ==================================================================
    Private Sub DrawTicketPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
        Dim g As Graphics = e.Graphics
        Dim PageB As Rectangle = e.MarginBounds
        Dim y As Single = PageB.Top
        Dim pageW As Single = PageB.Width

        ' Polices
        Using fntTitre As New Font("Arial", 10, FontStyle.Bold),
              fntBold As New Font("Arial", 8, FontStyle.Bold),
              fntNormal As New Font("Arial", 8, FontStyle.Regular),
              fntSmall As New Font("Arial", 7, FontStyle.Regular)
        ' Centré
        Using centre As New StringFormat() With {.Alignment = StringAlignment.Center}

        ' --- Logo ---
        If System.IO.File.Exists(_logoPath) Then
            Using img As Image = Image.FromFile(_logoPath)
                Dim logoSize As Integer = 60
                ' Centers the 60-unit logo. With a 295-wide area it starts 117.5 units in.
                g.DrawImage(img, PageB.Left + (pageW - logoSize) / 2, y, logoSize, logoSize)
                y += logoSize + 5
            End Using
        End If

        ' --- Titre ---
        g.DrawString("Bon de Versement", fntTitre, Brushes.Black, New RectangleF(PageB.Left, y, pageW, 16), centre)
        y += 16

        ' Date centrée
        g.DrawString(_dateText, fntSmall, Brushes.Black, New RectangleF(PageB.Left, y, pageW, 12), centre)
        y += 14

        ' En-tête patient
        Dim patientHeader As String = GetPatientHeaderText()
        Dim szPat As SizeF = g.MeasureString(patientHeader, fntBold, CInt(pageW))
        g.DrawString(patientHeader, fntBold, Brushes.Black, New RectangleF(PageB.Left, y, pageW, szPat.Height), centre)
        y += szPat.Height + 6

        g.DrawLine(Pens.Black, PageB.Left, y, PageB.Right, y)
        y += 6

        ' --- Lignes de soins en mode ticket ---
        ' Pour chaque soin : description sur 1-2 lignes, puis "Total: xx / Versé: xx / Reste: xx"
        Do While _rowIndex < _rows.Rows.Count
            Dim row As DataRow = _rows.Rows(_rowIndex)
            Dim desc As String = Convert.ToString(row(1))
            Dim szDesc As SizeF = g.MeasureString(desc, fntNormal, CInt(pageW))

            ' Vérif saut de page
            Dim lineH As Single = szDesc.Height + 33
            ' Tests the description height plus the 33 units of amounts and separator, and for the
            ' last row the 30 units of the note. A row that fails the test opens the
            ' next page with the same _rowIndex.
            If y + lineH + If(_rowIndex = _rows.Rows.Count - 1, 30, 0) > PageB.Bottom Then
                e.HasMorePages = True
                Return
            End If

            g.DrawString(desc, fntNormal, Brushes.Black, New RectangleF(PageB.Left, y, pageW, szDesc.Height))
            y += szDesc.Height + 2

            ' Montants sur deux sous-lignes
            g.DrawString("Total: " & FormatMontant(row(2)) & "   Versé: " & FormatMontant(row(3)), fntSmall, Brushes.Black, PageB.Left, y)
            y += 11
            g.DrawString("Reste: " & FormatMontant(row(4)), fntSmall, Brushes.Black, PageB.Left, y)
            y += 14

            g.DrawLine(Pens.Black, PageB.Left, y, PageB.Right, y)
            y += 6
            _rowIndex += 1
        Loop

        y += 6

        ' --- Note prochain RDV (centrée) ---
        g.DrawString(_nextRdvText, fntSmall, Brushes.Black, New RectangleF(PageB.Left, y, pageW, 24), centre)

        ' Set only after the last row, so the centered note, clipped to a 24-unit box, prints
        ' once.
        e.HasMorePages = False
        End Using
        End Using
    End Sub

    ' ==================================================================
    '  UTILITAIRE : formatage montant avec séparateur de milliers
    ' ==================================================================
    Private Function FormatMontant(v As Object) As String
        ' Unparseable values, DBNull included (converted to ""), give 0.00. Parsing and "N2"
        ' follow the current culture: 1234.5 shows as "1,234.50" in en-US and "1 234,50" in fr-FR.
        Dim d As Decimal = 0
        Decimal.TryParse(Convert.ToString(v), d)
        Return d.ToString("N2")
    End Function

End Class
