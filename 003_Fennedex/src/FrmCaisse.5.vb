Imports System.Linq
Imports System.Math
Imports MySql.Data.MySqlClient
Imports System.Data
Imports ClosedXML.Excel
Imports Application = Microsoft.Office.Interop.Word.Application
Imports Document = Microsoft.Office.Interop.Word.Document
Imports WdSaveFormat = Microsoft.Office.Interop.Word.WdSaveFormat
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports Fennedex.EntetPied
Partial Public Class FrmCaisse
    Inherits Form

    ' ── Journal de Caisse : état d'impression ────────────────────────────────

    Private Sub PrintDocument_PrintPage(sender As Object, e As PrintPageEventArgs)
        ' Each call draws one page and keeps its place in class fields. currentPrintingRowIndex is
        ' the next row of dtJournalToPrint to print. lastMedPrinted and the four subTotalMed
        ' fields carry the open practitioner group from one page to the next, and
        ' printingPageNumber counts pages. A page ends in one of two ways. Either the footer is
        ' drawn, HasMorePages is set to True and the call returns, or the summary and footer are
        ' drawn and every field is reset, so a later print or preview of the same document starts
        ' again from the first row and page 1.
        Dim g = e.Graphics
        ' These settings apply only to this page's Graphics object, so they are set again on every
        ' call. They smooth the rounded paths and the text drawn below.
        g.SmoothingMode = SmoothingMode.AntiAlias
        g.TextRenderingHint = TextRenderingHint.ClearTypeGridFit
        g.InterpolationMode = InterpolationMode.HighQualityBicubic
        ' The counter is raised before drawing, so the first page sees 1.
        printingPageNumber += 1

        ' ── Géométrie ────────────────────────────────────────────────────────
        Dim paperW As Single = e.PageBounds.Width
        ' PageBounds is the whole sheet in hundredths of an inch, not the printable area, so the
        ' fixed 40-unit margins are measured from the paper edge. On A4 portrait this gives about
        ' 827 by 1169, the sizes that the worked numbers in these comments assume.
        Dim paperH As Single = e.PageBounds.Height
        Dim marginLeft As Single = 40
        Dim marginRight As Single = paperW - 40
        ' On A4 portrait the right margin is at 787 and totalWidth is 747. The column widths below
        ' are fixed and are not scaled from this value.
        Dim totalWidth As Single = marginRight - marginLeft
        ' y is the running vertical cursor. Each block is drawn at y, then y moves down by the
        ' block's height plus its gap. The page-break tests further down compare y with limits
        ' measured up from paperH.
        Dim y As Single = 30

        ' ── Palette couleurs ─────────────────────────────────────────────────
        Dim cBleu = Color.FromArgb(24, 62, 105)
        ' cBleu is the main colour. Through bBleu it colours the title, the column header fill,
        ' the practitioner names, the subtotal labels and totals, the summary title and the total
        ' bar, so changing it recolours all of them together.
        Dim cAccent = Color.FromArgb(0, 121, 140)
        Dim cDark = Color.FromArgb(40, 40, 40)
        Dim cGray2 = Color.FromArgb(115, 120, 128)
        Dim cAlt = Color.FromArgb(245, 248, 252)
        Dim cZebra = Color.FromArgb(249, 251, 254)
        ' The same border colour is written again as a literal in DrawFooterInfo, so the footer
        ' rule matches the table rules only while both values agree.
        Dim cBorder = Color.FromArgb(220, 226, 235)
        Dim cMedBandBg = Color.FromArgb(235, 242, 248)
        ' cMedBandBg fills the rounded practitioner bands and cSubTotalBg fills the square
        ' subtotal bands, so the two band kinds differ in colour as well as in shape.
        Dim cSubTotalBg = Color.FromArgb(244, 247, 250)

        ' ── Polices ──────────────────────────────────────────────────────────
        Using fontTitle As New Font("Segoe UI", 14, FontStyle.Bold)
            ' Every font, brush, pen and StringFormat lives inside nested Using blocks for this
            ' one page. They are all disposed when the call ends, and this includes the early
            ' Return paths that break the page, because leaving a Using block by Return still
            ' disposes its object.
            Using fontAgent As New Font("Segoe UI", 10.5, FontStyle.Bold)
                Using fontLabel As New Font("Segoe UI", 8.5, FontStyle.Bold)
                    Using fontInfo As New Font("Segoe UI", 8.5, FontStyle.Regular)
                        Using fontTableHeader As New Font("Segoe UI", 8.8, FontStyle.Bold)
                            Using fontMedHeader As New Font("Segoe UI", 9.2, FontStyle.Bold)
                                Using fontPatient As New Font("Segoe UI", 8.5, FontStyle.Regular)
                                    Using fontSoin As New Font("Segoe UI", 8.5, FontStyle.Bold)
                                        Using fontMontant As New Font("Segoe UI", 8.6, FontStyle.Bold)
                                            Using fontSubTotal As New Font("Segoe UI", 9.0, FontStyle.Bold)
                                                Using fontTotalGen As New Font("Segoe UI", 12, FontStyle.Bold)
                                                    ' fontFooter is passed to DrawFooterInfo on each of
                                                    ' the four ways out of this method: the three
                                                    ' page-break returns and the normal end. Each
                                                    ' finished page therefore gets exactly one footer.
                                                    Using fontFooter As New Font("Segoe UI", 7.8, FontStyle.Regular)

                                                        ' ── Pinceaux ──────────────────────────────────────────────
                                                        Using bBleu As New SolidBrush(cBleu)
                                                            Using bAccent As New SolidBrush(cAccent)
                                                                Using bDark As New SolidBrush(cDark)
                                                                    Using bGray2 As New SolidBrush(cGray2)
                                                                        Using bWhite As New SolidBrush(Color.White)
                                                                            Using bAlt As New SolidBrush(cAlt)
                                                                                Using bZebra As New SolidBrush(cZebra)
                                                                                    Using bMedBand As New SolidBrush(cMedBandBg)
                                                                                        Using bSubTotal As New SolidBrush(cSubTotalBg)
                                                                                            ' penBorder is 1 unit wide and is shared by the row
                                                                                            ' rules, the band outlines, the subtotal rules and
                                                                                            ' the signature line. penAccent is 2 wide and draws
                                                                                            ' only the rule under the print date on page 1.
                                                                                            Using penBorder As New Pen(cBorder, 1)
                                                                                                Using penAccent As New Pen(cAccent, 2)

                                                                                                    ' ── Formats texte ────────────────────────
                                                                                                    Using sfL As New StringFormat() With {
        .Alignment = StringAlignment.Near,
        .LineAlignment = StringAlignment.Center,
        .Trimming = StringTrimming.EllipsisCharacter}
                                                                                                        ' The three single-line formats centre text
                                                                                                        ' vertically in its rectangle and cut overlong text
                                                                                                        ' with an ellipsis. This keeps long patient,
                                                                                                        ' treatment or practitioner names inside their fixed
                                                                                                        ' boxes instead of wrapping into the next row.
                                                                                                        Using sfC As New StringFormat() With {
        .Alignment = StringAlignment.Center,
        .LineAlignment = StringAlignment.Center,
        .Trimming = StringTrimming.EllipsisCharacter}
                                                                                                            Using sfR As New StringFormat() With {
        .Alignment = StringAlignment.Far,
        .LineAlignment = StringAlignment.Center,
        .Trimming = StringTrimming.EllipsisCharacter}
                                                                                                                Using sfWrap As New StringFormat() With {
        .Alignment = StringAlignment.Near,
        .LineAlignment = StringAlignment.Near,
        .Trimming = StringTrimming.Word}
                                                                                                                    ' sfRTop aligns text to the right and to the top of
                                                                                                                    ' its rectangle and sets no trimming. It is used for
                                                                                                                    ' the print date on page 1 and for the page number
                                                                                                                    ' in the header of later pages.
                                                                                                                    Using sfRTop As New StringFormat() With {
        .Alignment = StringAlignment.Far,
        .LineAlignment = StringAlignment.Near}

                                                                                                                        ' ==========================================================
                                                                                                                        '  EN-TÊTE
                                                                                                                        ' ==========================================================

                                                                                                                        If printingPageNumber = 1 Then

                                                                                                                            ' ── CASE DATE EN HAUT À DROITE ──
                                                                                                                            Dim printingDate = $"Date : {Date.Now.ToString("dd/MM/yyyy")}"
                                                                                                                            ' This date is the moment of printing, read from the
                                                                                                                            ' clock. The journal's own day comes from
                                                                                                                            ' dateCaissePrint in the band below, so the two
                                                                                                                            ' differ whenever an older journal is reprinted.
                                                                                                                            g.DrawString(printingDate, fontLabel, bDark,
    New RectangleF(marginRight - 200, y, 200, 18), sfRTop)
                                                                                                                            ' 22 units clear the 18-high date box and leave a
                                                                                                                            ' 4-unit gap before the accent rule.
                                                                                                                            y += 22

                                                                                                                            ' Ligne séparatrice sous la date
                                                                                                                            g.DrawLine(penAccent, marginLeft, y, marginRight, y)
                                                                                                                            y += 10

                                                                                                                            ' ── TITRE CENTRAL ───────────────────────────────────────
                                                                                                                            g.DrawString("JOURNAL DÉTAILLÉ DE CAISSE", fontTitle, bBleu,
    New RectangleF(marginLeft, y, totalWidth, 24), sfC)
                                                                                                                            ' The title box spans totalWidth and sfC centres the
                                                                                                                            ' text in it, so the title stays centred on any
                                                                                                                            ' paper width even though the table columns do not
                                                                                                                            ' scale.
                                                                                                                            y += 28

                                                                                                                            ' ── BANDEAU INFO ─────────────────────────────────────────
                                                                                                                            Dim bandRect = New RectangleF(marginLeft, y, totalWidth, 34)
                                                                                                                            ' RectArrondi returns a GraphicsPath. Here it is
                                                                                                                            ' filled, then outlined, then disposed when the
                                                                                                                            ' Using ends. The fill goes first so the border
                                                                                                                            ' stays visible on top of the background.
                                                                                                                            Using bandPath = RectArrondi(bandRect, 6)
                                                                                                                                g.FillPath(bAlt, bandPath)
                                                                                                                                g.DrawPath(penBorder, bandPath)
                                                                                                                            End Using

                                                                                                                            ' The band is split into four equal columns, each
                                                                                                                            ' 186.75 wide on A4.
                                                                                                                            Dim colInfoW = totalWidth / 4
                                                                                                                            ' The 18-high text boxes start 8 units into the
                                                                                                                            ' 34-high band, which leaves 8 units below them too,
                                                                                                                            ' so the text sits in the band's vertical middle.
                                                                                                                            Dim infoY = bandRect.Y + 8

                                                                                                                            ' Info 1 : Date de la caisse
                                                                                                                            Dim infoVal1 = $"Date : {dateCaissePrint.ToString("dd/MM/yyyy")}"
                                                                                                                            ' The first box is shifted 12 units in and narrowed
                                                                                                                            ' by 12 so its text clears the band's left edge. The
                                                                                                                            ' second and third boxes start exactly at one and
                                                                                                                            ' two column widths.
                                                                                                                            g.DrawString(infoVal1, fontLabel, bBleu,
    New RectangleF(marginLeft + 12, infoY, colInfoW - 12, 18), sfL)

                                                                                                                            ' Info 2 : Agent
                                                                                                                            Dim infoVal2 = $"Agent : {If(Trim(agentPrint) <> "", agentPrint, "Tous")}"
                                                                                                                            ' Trim here is the Visual Basic function, which
                                                                                                                            ' returns an empty string for Nothing. A missing or
                                                                                                                            ' blank agentPrint therefore prints as Tous instead
                                                                                                                            ' of failing.
                                                                                                                            g.DrawString(infoVal2, fontLabel, bDark,
    New RectangleF(marginLeft + colInfoW, infoY, colInfoW, 18), sfL)

                                                                                                                            ' Info 3 : Médecin
                                                                                                                            Dim infoVal3 = $"Praticien : {If(Trim(medecinPrint) <> "", medecinPrint, "Tous")}"
                                                                                                                            ' The practitioner shown here is the print filter
                                                                                                                            ' medecinPrint, with the same Tous fallback. It is
                                                                                                                            ' not taken from the rows; the names from each row
                                                                                                                            ' appear in the practitioner bands of the table.
                                                                                                                            g.DrawString(infoVal3, fontLabel, bDark,
    New RectangleF(marginLeft + colInfoW * 2, infoY, colInfoW, 18), sfL)

                                                                                                                            ' Info 4 : Nombre total de versements
                                                                                                                            Dim infoVal4 = $"{dtJournalToPrint.Rows.Count} versement(s)"
                                                                                                                            ' The count is the table's row count, the same
                                                                                                                            ' number repeated in the summary block. The box is
                                                                                                                            ' right-aligned and stops 12 units before the right
                                                                                                                            ' margin, mirroring the 12-unit inset of the first
                                                                                                                            ' box.
                                                                                                                            g.DrawString(infoVal4, fontLabel, bAccent,
    New RectangleF(marginRight - colInfoW, infoY, colInfoW - 12, 18), sfR)

                                                                                                                            ' On page 1 the table header starts at y 136 and the
                                                                                                                            ' first row at 163. Later pages start the table
                                                                                                                            ' header at 56 and the first row at 83.
                                                                                                                            y = bandRect.Bottom + 12

                                                                                                                        Else
                                                                                                                            ' ── EN-TÊTE PAGES SUIVANTES ──
                                                                                                                            g.DrawString($"JOURNAL DE CAISSE — {dateCaissePrint.ToString("dd/MM/yyyy")}", fontTableHeader, bBleu,
    marginLeft, y)
                                                                                                                            ' Later pages get a compact one-line header with the
                                                                                                                            ' journal date and the page number in place of the
                                                                                                                            ' title and information band. That is why their
                                                                                                                            ' table starts 80 units higher than on page 1.
                                                                                                                            g.DrawString($"Page {printingPageNumber}", fontInfo, bGray2,
    New RectangleF(marginRight - 100, y, 100, 18), sfRTop)
                                                                                                                            y += 18
                                                                                                                            ' A thin border-coloured rule separates this header
                                                                                                                            ' from the column titles, and y then moves down 8
                                                                                                                            ' more units.
                                                                                                                            g.DrawLine(penBorder, marginLeft, y, marginRight, y)
                                                                                                                            y += 8
                                                                                                                        End If

                                                                                                                        ' ==========================================================
                                                                                                                        '  ENTÊTE COLONNES TABLEAU
                                                                                                                        ' ==========================================================
                                                                                                                        ' Colonnes : Heure | Patient | Soin | Montant
                                                                                                                        Dim colWidthHeure As Single = 60
                                                                                                                        ' Each x position below is the previous x plus the
                                                                                                                        ' previous width. Changing one width therefore
                                                                                                                        ' shifts every column to its right, including the
                                                                                                                        ' amount column whose right edge the subtotal total
                                                                                                                        ' is aligned to.
                                                                                                                        Dim colWidthPatientMotif As Single = 210
                                                                                                                        Dim colWidthSoin As Single = 357
                                                                                                                        Dim colWidthMontant As Single = 120

                                                                                                                        ' On A4 the hour, patient and treatment columns
                                                                                                                        ' start at x 40, 100 and 310.
                                                                                                                        Dim xHeure = marginLeft
                                                                                                                        Dim xPatientMotif = xHeure + colWidthHeure
                                                                                                                        Dim xSoin = xPatientMotif + colWidthPatientMotif
                                                                                                                        ' 40 + 60 + 210 + 357 puts the amount column at 667.
                                                                                                                        ' Adding its 120 width ends it at 787, the right
                                                                                                                        ' margin on A4 portrait, so the four columns fill
                                                                                                                        ' totalWidth only at that paper size.
                                                                                                                        Dim xMontant = xSoin + colWidthSoin

                                                                                                                        ' Fond de l'en-tête colonnes
                                                                                                                        Dim rowHeaderH As Single = 25
                                                                                                                        ' Only the fill is drawn here; the white headings go
                                                                                                                        ' on top of it.
                                                                                                                        Using headerPath As GraphicsPath = RectArrondi(New RectangleF(marginLeft, y, totalWidth, rowHeaderH), 4)
                                                                                                                            g.FillPath(bBleu, headerPath)
                                                                                                                        End Using
                                                                                                                        ' The column header sits outside the page-1 test, so
                                                                                                                        ' it is drawn on every page under whichever page
                                                                                                                        ' header applies. Rows that continue on a new page
                                                                                                                        ' always sit under column titles.
                                                                                                                        g.DrawString("HEURE", fontTableHeader, bWhite, New RectangleF(xHeure, y, colWidthHeure, rowHeaderH), sfC)
                                                                                                                        ' The patient and treatment titles are inset 8 units
                                                                                                                        ' from the column's left edge and keep the width
                                                                                                                        ' minus 8. The data rows use the width minus 12, so
                                                                                                                        ' row text stops 4 units earlier than the titles
                                                                                                                        ' above it.
                                                                                                                        g.DrawString("PATIENT", fontTableHeader, bWhite, New RectangleF(xPatientMotif + 8, y, colWidthPatientMotif - 8, rowHeaderH), sfL)
                                                                                                                        g.DrawString("TRAITEMENT / SOIN", fontTableHeader, bWhite, New RectangleF(xSoin + 8, y, colWidthSoin - 8, rowHeaderH), sfL)
                                                                                                                        ' The heading ends 8 units short of the column end,
                                                                                                                        ' at x 779 on A4. Row amounts use the same right
                                                                                                                        ' edge, so the figures line up under the heading.
                                                                                                                        g.DrawString("MONTANT (DA)", fontTableHeader, bWhite, New RectangleF(xMontant, y, colWidthMontant - 8, rowHeaderH), sfR)
                                                                                                                        ' A 2-unit gap separates the header from the first
                                                                                                                        ' row or band.
                                                                                                                        y += rowHeaderH + 2

                                                                                                                        ' ==========================================================
                                                                                                                        '  BOUCLE ACTES (avec groupement par médecin)
                                                                                                                        ' ==========================================================
                                                                                                                        While currentPrintingRowIndex < dtJournalToPrint.Rows.Count

                                                                                                                            ' Rows are read by position and the loop never sorts
                                                                                                                            ' or filters them. The printed order and the
                                                                                                                            ' practitioner grouping follow dtJournalToPrint's
                                                                                                                            ' row order exactly: rows of one practitioner that
                                                                                                                            ' are not adjacent get separate bands and separate
                                                                                                                            ' subtotals.
                                                                                                                            Dim dr = dtJournalToPrint.Rows(currentPrintingRowIndex)

                                                                                                                            ' ── Médecin ──
                                                                                                                            Dim currentMed = If(IsDBNull(dr("med")), "Non Spécifié", dr("med").ToString().Trim())
                                                                                                                            ' The name is trimmed before this test, so a name
                                                                                                                            ' made only of spaces falls into the same Non
                                                                                                                            ' Spécifié group as a null. Adjacent null and blank
                                                                                                                            ' rows therefore share one band.
                                                                                                                            If currentMed = "" Then
                                                                                                                                currentMed = "Non Spécifié"
                                                                                                                            End If

                                                                                                                            ' On the first call lastMedPrinted is Nothing, which
                                                                                                                            ' VB string comparison treats as "". No real name is
                                                                                                                            ' ever "", so the first row always opens a band.
                                                                                                                            Dim isNewMed = (currentMed <> lastMedPrinted)

                                                                                                                            ' Calcul de la hauteur nécessaire (bandeau médecin + actes + sous-total potentiels)
                                                                                                                            Dim predictedBandHeight As Single = 22
                                                                                                                            ' predictedBandHeight starts at 22, one unit more
                                                                                                                            ' than the 21-unit row that is actually drawn. On A4
                                                                                                                            ' the limit is 1169 - 130 = 1039. A continuing row
                                                                                                                            ' at y 1017 gives 1039, which is not above the
                                                                                                                            ' limit, so it prints and ends at 1038. At y 1018
                                                                                                                            ' the sum is 1040 and the row moves to the next
                                                                                                                            ' page.
                                                                                                                            If isNewMed Then
                                                                                                                                ' The subtotal part counts only when a band is
                                                                                                                                ' already open. The first row, and the first row
                                                                                                                                ' after a reset, reserve just 22 + 28 = 50.
                                                                                                                                If currentPrintingRowIndex > 0 AndAlso lastMedPrinted <> "" Then
                                                                                                                                    ' When this row closes a practitioner's group, the
                                                                                                                                    ' reservation must also cover the previous group's
                                                                                                                                    ' subtotal, because that subtotal is drawn on this
                                                                                                                                    ' page just before the new band.
                                                                                                                                    predictedBandHeight += 44 ' Sous-total + Espace après sous-total
                                                                                                                                End If
                                                                                                                                predictedBandHeight += 28 ' Bandeau Médecin (24) + Espace avant bandeau médecin (4)
                                                                                                                            End If

                                                                                                                            ' Si pas assez de place → nouvelle page
                                                                                                                            If y + predictedBandHeight > paperH - 130 Then
                                                                                                                                ' The footer is drawn before leaving, so a page that
                                                                                                                                ' is cut short still gets its rule, user name, date
                                                                                                                                ' and page number. printingPageNumber still holds
                                                                                                                                ' this page's number, because it is only raised at
                                                                                                                                ' the start of the next call.
                                                                                                                                DrawFooterInfo(g, fontFooter, marginLeft, marginRight, paperH, printingPageNumber)
                                                                                                                                ' Setting HasMorePages to True makes the print
                                                                                                                                ' system call this handler again for another page,
                                                                                                                                ' with every field left as it is now.
                                                                                                                                e.HasMorePages = True
                                                                                                                                ' Returning before the row index moves leaves this
                                                                                                                                ' row for the next page. When it starts a new
                                                                                                                                ' practitioner, the previous practitioner's subtotal
                                                                                                                                ' and the new band are drawn at the top of that
                                                                                                                                ' page, because lastMedPrinted and the running
                                                                                                                                ' subtotals are kept across the call.
                                                                                                                                Return
                                                                                                                            End If

                                                                                                                            ' ── Sous-total + Bandeau Médecin ──
                                                                                                                            If isNewMed Then
                                                                                                                                ' A practitioner continuing onto a new page gets no
                                                                                                                                ' repeated band, because only a change of name draws
                                                                                                                                ' one.
                                                                                                                                If currentPrintingRowIndex > 0 AndAlso lastMedPrinted <> "" Then
                                                                                                                                    ' ── 2.5 SOUS-TOTAL PAR MÉDECIN ──
                                                                                                                                    DrawDoctorSubtotal(g, fontMontant, bSubTotal, bDark, bBleu, penBorder, sfL, sfR,
                                marginLeft, y, totalWidth, xMontant, colWidthMontant, lastMedPrinted,
                                subTotalMedEsp, subTotalMedCib, subTotalMedChq, subTotalMed)
                                                                                                                                    ' The subtotal band is 24 units high. The extra 20
                                                                                                                                    ' units are the gap before the next band, matching
                                                                                                                                    ' the 44 reserved at 220.
                                                                                                                                    y += 44
                                                                                                                                    ' Remise à zéro du sous-total du médecin
                                                                                                                                    subTotalMed = 0
                                                                                                                                    ' The running totals restart only after their old
                                                                                                                                    ' values have been passed to DrawDoctorSubtotal. The
                                                                                                                                    ' current row's amount has not been added yet; it is
                                                                                                                                    ' added further down, under the new practitioner's
                                                                                                                                    ' name.
                                                                                                                                    subTotalMedEsp = 0
                                                                                                                                    subTotalMedCib = 0
                                                                                                                                    subTotalMedChq = 0
                                                                                                                                End If

                                                                                                                                ' ── 2. BANDEAU MÉDECIN ──
                                                                                                                                DrawDoctorHeader(g, fontMedHeader, bMedBand, bBleu, bAccent, penBorder, sfL,
                            marginLeft, y, totalWidth, currentMed)
                                                                                                                                ' 24 units for the band plus a 4-unit gap, matching
                                                                                                                                ' the 28 reserved at 222.
                                                                                                                                y += 28
                                                                                                                                ' lastMedPrinted changes only after the band has
                                                                                                                                ' been drawn. If the page-break test above fires,
                                                                                                                                ' the next call still sees the old name and makes
                                                                                                                                ' the same subtotal-and-band decision for this same
                                                                                                                                ' row.
                                                                                                                                lastMedPrinted = currentMed
                                                                                                                            End If

                                                                                                                            ' ── 1 LIGNE PAR VERSEMENT ──
                                                                                                                            Dim lineH As Single = 21  ' Hauteur fixe d'une ligne

                                                                                                                            ' Zébrure (lignes paires)
                                                                                                                            If currentPrintingRowIndex Mod 2 = 1 Then
                                                                                                                                ' The stripe depends on the row's index in the whole
                                                                                                                                ' table, not on its place in a practitioner group or
                                                                                                                                ' on the page, so the alternation runs on across
                                                                                                                                ' bands and page breaks. With rows 0 to 3, rows 1
                                                                                                                                ' and 3 are shaded. The fill is drawn before the
                                                                                                                                ' text so the text sits on top of it.
                                                                                                                                g.FillRectangle(bZebra, marginLeft, y, totalWidth, lineH)
                                                                                                                            End If

                                                                                                                            ' Data fields
                                                                                                                            Dim patientNom As String = If(IsDBNull(dr("patient")), "", dr("patient").ToString().Trim())
                                                                                                                            ' Null patient or treatment values print as empty
                                                                                                                            ' cells. Other values are converted with ToString
                                                                                                                            ' and trimmed, so leading spaces in the data do not
                                                                                                                            ' shift text inside the column.
                                                                                                                            Dim traitement As String = If(IsDBNull(dr("trt")), "", dr("trt").ToString().Trim())
                                                                                                                            ' A null amount adds 0 but still counts toward the
                                                                                                                            ' versement totals shown in the header and the
                                                                                                                            ' summary block.
                                                                                                                            Dim montant As Decimal = If(IsDBNull(dr("vers")), 0D, Convert.ToDecimal(dr("vers")))
                                                                                                                            ' Convert.ToDecimal accepts numeric column types and
                                                                                                                            ' numeric strings. A value it cannot convert throws
                                                                                                                            ' out of this handler while the page is only partly
                                                                                                                            ' drawn.
                                                                                                                            Dim heureVersStr As String = If(IsDBNull(dr("hvers")), "", dr("hvers").ToString().Trim())
                                                                                                                            ' The trimmed hvers text, empty when null, is passed
                                                                                                                            ' to FormatHeure, and whatever it returns is drawn
                                                                                                                            ' centred in the 60-wide hour column.
                                                                                                                            Dim heureVersLabel As String = FormatHeure(heureVersStr)

                                                                                                                            ' ── Accumulation des sous-totaux ──
                                                                                                                            Dim isCib As Boolean = False
                                                                                                                            Dim isChq As Boolean = False
                                                                                                                            ' Payment type comes from oldnum. The value 1 is
                                                                                                                            ' card (CIB) and 2 is cheque. A missing column, a
                                                                                                                            ' null, a non-integer or any other number counts as
                                                                                                                            ' cash.
                                                                                                                            If dtJournalToPrint.Columns.Contains("oldnum") AndAlso Not IsDBNull(dr("oldnum")) Then
                                                                                                                                ' -1 is only a starting value. A failed
                                                                                                                                ' Integer.TryParse sets oldnum to 0, and neither
                                                                                                                                ' value marks the row as card or cheque.
                                                                                                                                Dim oldnum As Integer = -1
                                                                                                                                ' The value is turned into text before parsing, so a
                                                                                                                                ' numeric column and a text column holding 1 or 2
                                                                                                                                ' behave the same. Text such as 1.0 does not parse
                                                                                                                                ' as an integer and the row counts as cash.
                                                                                                                                If Integer.TryParse(dr("oldnum").ToString(), oldnum) Then
                                                                                                                                    If oldnum = 1 Then
                                                                                                                                        isCib = True
                                                                                                                                    ElseIf oldnum = 2 Then
                                                                                                                                        isChq = True
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If

                                                                                                                            ' Each amount goes into exactly one of the three
                                                                                                                            ' type subtotals, so subTotalMed always equals their
                                                                                                                            ' sum.
                                                                                                                            If isCib Then
                                                                                                                                subTotalMedCib += montant
                                                                                                                            ElseIf isChq Then
                                                                                                                                subTotalMedChq += montant
                                                                                                                            Else
                                                                                                                                subTotalMedEsp += montant
                                                                                                                            End If
                                                                                                                            ' These running totals feed only the
                                                                                                                            ' per-practitioner subtotal bands. The payment
                                                                                                                            ' totals in the summary block come from
                                                                                                                            ' totalEspPrint, totalCibPrint, totalChqPrint and
                                                                                                                            ' totalGenPrint, which this method reads but does
                                                                                                                            ' not compute from the rows.
                                                                                                                            subTotalMed += montant

                                                                                                                            ' Colonne HEURE (centrée)
                                                                                                                            g.DrawString(heureVersLabel, fontPatient, bGray2, New RectangleF(xHeure, y, colWidthHeure, lineH), sfC)

                                                                                                                            ' Colonne PATIENT
                                                                                                                            g.DrawString(patientNom, fontSoin, bDark, New RectangleF(xPatientMotif + 8, y, colWidthPatientMotif - 12, lineH), sfL)

                                                                                                                            ' Colonne SOIN / TRAITEMENT
                                                                                                                            g.DrawString(traitement, fontPatient, bDark, New RectangleF(xSoin + 8, y, colWidthSoin - 12, lineH), sfL)

                                                                                                                            ' Colonne MONTANT (à droite)
                                                                                                                            Dim montantStr As String = Format(montant, "#,##0")

                                                                                                                            ' ── Dessin Montant ──
                                                                                                                            g.DrawString(montantStr, fontSoin, bDark,
                            New RectangleF(xMontant, y, colWidthMontant - 8, lineH), sfR)

                                                                                                                            ' Séparateur de ligne (légère)
                                                                                                                            g.DrawLine(penBorder, marginLeft, y + lineH, marginRight, y + lineH)
                                                                                                                            ' y moves down by exactly lineH, so the rule just
                                                                                                                            ' drawn under this row becomes the top edge of the
                                                                                                                            ' next row or band.
                                                                                                                            y += lineH

                                                                                                                            ' The index rises only after the row has been drawn
                                                                                                                            ' and added to the subtotals, so each row is counted
                                                                                                                            ' once. A row that triggers a page break returns
                                                                                                                            ' before either step and is handled whole on the
                                                                                                                            ' next call.
                                                                                                                            currentPrintingRowIndex += 1
                                                                                                                        End While

                                                                                                                        ' ── 2.5 SOUS-TOTAL FINAL PAR MÉDECIN (APRÈS LA DERNIÈRE LIGNE) ──
                                                                                                                        If lastMedPrinted <> "" Then
                                                                                                                            ' Only the 24-unit band plus a small gap has to fit
                                                                                                                            ' here, which is less than the 44 reserved between
                                                                                                                            ' practitioners. Below the band there is nothing but
                                                                                                                            ' the summary, which checks its own room.
                                                                                                                            If y + 28 > paperH - 130 Then
                                                                                                                                ' This branch runs when the loop has ended but the
                                                                                                                                ' final subtotal does not fit. The next call draws
                                                                                                                                ' the page header and the column titles, skips the
                                                                                                                                ' loop because the index already equals the row
                                                                                                                                ' count, and prints the subtotal at the top of the
                                                                                                                                ' page, because lastMedPrinted still holds the name.
                                                                                                                                DrawFooterInfo(g, fontFooter, marginLeft, marginRight, paperH, printingPageNumber)
                                                                                                                                e.HasMorePages = True
                                                                                                                                Return
                                                                                                                            End If
                                                                                                                            ' The last group's totals have built up since its
                                                                                                                            ' band opened, possibly over several pages. The same
                                                                                                                            ' routine used between groups draws them, so this
                                                                                                                            ' subtotal band looks like the others.
                                                                                                                            DrawDoctorSubtotal(g, fontMontant, bSubTotal, bDark, bBleu, penBorder, sfL, sfR,
                                                                                                    marginLeft, y, totalWidth, xMontant, colWidthMontant, lastMedPrinted,
                                                                                                    subTotalMedEsp, subTotalMedCib, subTotalMedChq, subTotalMed)
                                                                                                                            ' The final subtotal advances 30 rather than 44,
                                                                                                                            ' since only the summary follows it.
                                                                                                                            y += 30
                                                                                                                            ' Remise à zéro pour éviter un double rendu sur la page suivante
                                                                                                                            lastMedPrinted = ""
                                                                                                                            subTotalMed = 0
                                                                                                                            subTotalMedEsp = 0
                                                                                                                            subTotalMedCib = 0
                                                                                                                            subTotalMedChq = 0
                                                                                                                        End If

                                                                                                                        ' ==========================================================
                                                                                                                        '  BLOC RÉCAPITULATIF / CONTRÔLE
                                                                                                                        ' ==========================================================
                                                                                                                        If y + 115 > paperH - 50 Then
                                                                                                                            ' The test reserves 115 units for the 10-unit gap
                                                                                                                            ' and the 102-high blocks. It uses paperH - 50, a
                                                                                                                            ' lower limit than the 130 used for rows, because
                                                                                                                            ' only the footer follows. On A4 the limit is 1119:
                                                                                                                            ' y 1004 still fits, y 1005 does not.
                                                                                                                            DrawFooterInfo(g, fontFooter, marginLeft, marginRight, paperH, printingPageNumber)
                                                                                                                            ' A summary pushed to its own page still gets the
                                                                                                                            ' page header and the column titles above it, with
                                                                                                                            ' no data rows under them, since the loop and the
                                                                                                                            ' final subtotal are both skipped on that call.
                                                                                                                            e.HasMorePages = True
                                                                                                                            Return
                                                                                                                        End If

                                                                                                                        y += 10
                                                                                                                        Dim recapW As Single = 360
                                                                                                                        ' The control block and the payment block share the
                                                                                                                        ' same top y and the same 102 height, so they form
                                                                                                                        ' one row of equal-height boxes.
                                                                                                                        Dim recapRect As New RectangleF(marginLeft, y, recapW, 102)
                                                                                                                        Using recapPath As GraphicsPath = RectArrondi(recapRect, 6)
                                                                                                                            g.FillPath(bAlt, recapPath)
                                                                                                                            g.DrawPath(penBorder, recapPath)
                                                                                                                        End Using

                                                                                                                        ' Inside the control block the lines sit 8, 28, 45
                                                                                                                        ' and 65 units below its top. The signature rule at
                                                                                                                        ' 78 stays inside the 102-high block.
                                                                                                                        Dim recapY = recapRect.Y + 8
                                                                                                                        ' The title and the bullet lines are drawn at a
                                                                                                                        ' point, not in a rectangle. They are neither
                                                                                                                        ' wrapped nor trimmed, and they are not clipped to
                                                                                                                        ' the 360-wide block.
                                                                                                                        g.DrawString("RÉSUMÉ DU CONTRÔLE DE CAISSE", fontLabel, bBleu, marginLeft + 12, recapY)
                                                                                                                        recapY += 20
                                                                                                                        Dim totalVsL As String = $"• Total des versements enregistrés : {dtJournalToPrint.Rows.Count}"
                                                                                                                        g.DrawString(totalVsL, fontInfo, bDark, marginLeft + 12, recapY)
                                                                                                                        recapY += 17
                                                                                                                        ' Unlike the header, an empty agent falls back here
                                                                                                                        ' to the signed-in user name, not "Tous".
                                                                                                                        Dim agentSigL As String = $"• Édité par : {If(Trim(agentPrint) <> "", agentPrint, PublicVar.UserName)}"
                                                                                                                        g.DrawString(agentSigL, fontInfo, bDark, marginLeft + 12, recapY)
                                                                                                                        recapY += 20
                                                                                                                        ' Signature visa
                                                                                                                        g.DrawString("Visa / Signature de l'agent :", fontInfo, bGray2, marginLeft + 12, recapY)
                                                                                                                        ' The signature rule starts 160 units in, clearing
                                                                                                                        ' the label, and stops 14 short of the block edge.
                                                                                                                        g.DrawLine(penBorder, marginLeft + 160, recapY + 13, marginLeft + recapW - 14, recapY + 13)

                                                                                                                        ' ── BLOC TOTAUX DES MODES DE PAIEMENT ───────────────────────
                                                                                                                        Dim totalW As Single = 330
                                                                                                                        ' On A4 the totals block spans x 457 to 787 and the
                                                                                                                        ' control block spans 40 to 400, so the two blocks
                                                                                                                        ' sit side by side on the same y.
                                                                                                                        Dim totalX As Single = marginRight - totalW
                                                                                                                        ' The payment block is filled white rather than with
                                                                                                                        ' the light band colour, which sets it apart from
                                                                                                                        ' the control block beside it.
                                                                                                                        Dim totalRect As New RectangleF(totalX, y, totalW, 102)
                                                                                                                        Using totalPath As GraphicsPath = RectArrondi(totalRect, 6)
                                                                                                                            g.FillPath(bWhite, totalPath)
                                                                                                                            g.DrawPath(penBorder, totalPath)
                                                                                                                            ' Three 17-unit rows starting 6 units below the top
                                                                                                                            ' end at 57. Four more units put the total bar at
                                                                                                                            ' 61, and the 32-high bar ends at 93, 9 units above
                                                                                                                            ' the block's bottom edge.
                                                                                                                            Dim rTotalY = totalRect.Y + 6
                                                                                                                            Dim rH As Single = 17

                                                                                                                            ' Espèces
                                                                                                                            g.DrawString("ESPÈCES :", fontLabel, bDark, New RectangleF(totalX + 12, rTotalY, 140, rH), sfL)
                                                                                                                            ' Amounts are right-aligned in a 168-wide area
                                                                                                                            ' starting 150 in, sharing the label row height of
                                                                                                                            ' 17.
                                                                                                                            g.DrawString($"{Format(totalEspPrint, "#,##0")} DA", fontLabel, bDark, New RectangleF(totalX + 150, rTotalY, totalW - 162, rH), sfR)
                                                                                                                            rTotalY += rH

                                                                                                                            ' Carte CIB
                                                                                                                            g.DrawString("CARTE CIB :", fontLabel, bDark, New RectangleF(totalX + 12, rTotalY, 140, rH), sfL)
                                                                                                                            ' The #,##0 format shows whole numbers with the
                                                                                                                            ' current culture's group separator, so fractions
                                                                                                                            ' are rounded for display only. The DA suffix is
                                                                                                                            ' added after the formatted number.
                                                                                                                            g.DrawString($"{Format(totalCibPrint, "#,##0")} DA", fontLabel, bDark, New RectangleF(totalX + 150, rTotalY, totalW - 162, rH), sfR)
                                                                                                                            rTotalY += rH

                                                                                                                            ' Chèque
                                                                                                                            g.DrawString("CHÈQUE :", fontLabel, bDark, New RectangleF(totalX + 12, rTotalY, 140, rH), sfL)
                                                                                                                            g.DrawString($"{Format(totalChqPrint, "#,##0")} DA", fontLabel, bDark, New RectangleF(totalX + 150, rTotalY, totalW - 162, rH), sfR)
                                                                                                                            rTotalY += rH + 4

                                                                                                                            ' ── TOTAL GÉNÉRAL ────────────────────────────────────────────
                                                                                                                            Dim totalGRect As New RectangleF(totalX + 4, rTotalY, totalW - 8, 32)
                                                                                                                            ' The total bar is drawn inside the payment block's
                                                                                                                            ' Using, on top of its white fill, and its own path
                                                                                                                            ' is disposed straight after filling. It gets no
                                                                                                                            ' outline.
                                                                                                                            Using totalGPath = RectArrondi(totalGRect, 4)
                                                                                                                                g.FillPath(bBleu, totalGPath)
                                                                                                                            End Using
                                                                                                                            ' The label and the amount use the white brush, so
                                                                                                                            ' they must come after the blue fill. Both boxes
                                                                                                                            ' take the full 32-unit height, so sfL and sfR
                                                                                                                            ' centre them vertically in the bar.
                                                                                                                            g.DrawString("TOTAL GÉNÉRAL", fontSubTotal, bWhite, New RectangleF(totalGRect.X + 10, totalGRect.Y, 130, totalGRect.Height), sfL)
                                                                                                                            ' The amount area starts 130 in, overlapping the
                                                                                                                            ' 130-wide label area at its edge, and ends 10 short
                                                                                                                            ' of the bar.
                                                                                                                            g.DrawString($"{Format(totalGenPrint, "#,##0")} DA", fontTotalGen, bWhite, New RectangleF(totalGRect.X + 130, totalGRect.Y, totalGRect.Width - 140, totalGRect.Height), sfR)
                                                                                                                        End Using

                                                                                                                        ' ── Pied de page ─────────────────────────────────────────────
                                                                                                                        DrawFooterInfo(g, fontFooter, marginLeft, marginRight, paperH, printingPageNumber)

                                                                                                                        ' ── RÉINITIALISATION DE L'IMPRESSION ─────────────────────────
                                                                                                                        currentPrintingRowIndex = 0
                                                                                                                        ' With the row index and page number back at 0, the
                                                                                                                        ' same document can be printed or previewed again.
                                                                                                                        ' The next first call raises the page number to 1
                                                                                                                        ' and draws the full page-1 header.
                                                                                                                        subTotalMed = 0
                                                                                                                        subTotalMedEsp = 0
                                                                                                                        subTotalMedCib = 0
                                                                                                                        subTotalMedChq = 0
                                                                                                                        lastMedPrinted = ""
                                                                                                                        ' printingPageNumber goes back to 0, not 1, because
                                                                                                                        ' each call increments it before drawing anything.
                                                                                                                        printingPageNumber = 0
                                                                                                                        ' Set explicitly to end the job, since earlier pages
                                                                                                                        ' left it True.
                                                                                                                        e.HasMorePages = False

                                                                                                                        ' Fermeture explicite des using dans l'ordre inverse d'ouverture
                                                                                                                    End Using ' sfRTop
                                                                                                                End Using ' sfWrap
                                                                                                            End Using ' sfR
                                                                                                        End Using ' sfC
                                                                                                    End Using ' sfL
                                                                                                End Using ' penAccent
                                                                                            End Using ' penBorder
                                                                                        End Using ' bSubTotal
                                                                                    End Using ' bMedBand
                                                                                End Using ' bZebra
                                                                            End Using ' bAlt
                                                                        End Using ' bWhite
                                                                    End Using ' bGray2
                                                                End Using ' bDark
                                                            End Using ' bAccent
                                                        End Using ' bBleu

                                                    End Using ' fontFooter
                                                End Using ' fontTotalGen
                                            End Using ' fontSubTotal
                                        End Using ' fontMontant
                                    End Using ' fontSoin
                                End Using ' fontPatient
                            End Using ' fontMedHeader
                        End Using ' fontTableHeader
                    End Using ' fontInfo
                End Using ' fontLabel
            End Using ' fontAgent
        End Using ' fontTitle
    End Sub

    ' ── Fonctions de dessin réutilisables ─────────────────────────────────────

    ''' <summary>Bandeau Médecin : petite bande couleur accent + libellé</summary>
    Private Sub DrawDoctorHeader(g As Graphics, fontMedHeader As Font,
                                  bMedBand As Brush, bBleu As Brush, bAccent As Brush,
                                  penLine As Pen, sfL As StringFormat,
                                  marginLeft As Single, y As Single, totalWidth As Single,
                                  currentMed As String)
        ' The band is drawn at the y the caller passes and this routine does not move it. The
        ' caller adds the 24-unit height plus its own gap afterwards.
        Dim rB = New RectangleF(marginLeft, y, totalWidth, 24)
        Using bPath = RectArrondi(rB, 4)
            g.FillPath(bMedBand, bPath)
            g.DrawPath(penLine, bPath)
        End Using

        ' Petite bande couleur accent sur le bord gauche
        Dim accentRect = New RectangleF(marginLeft + 2, y + 3, 4, rB.Height - 6)
        ' The accent strip is 4 wide and sits 2 units in from the band's left edge. It leaves 3
        ' units above and below, so inside the 24-high band it is 18 units tall.
        Using accentPath = RectArrondi(accentRect, 2)
            g.FillPath(bAccent, accentPath)
        End Using

        ' ToUpper follows the current culture.
        Dim bandText = "PRATICIEN : " & currentMed.ToUpper()
        ' The text starts 14 units in, past the strip that ends 6 units in, and stops 6 units
        ' before the band's right end. sfL centres it vertically and cuts long names with an
        ' ellipsis.
        g.DrawString(bandText, fontMedHeader, bBleu,
        New RectangleF(marginLeft + 14, y, totalWidth - 20, rB.Height), sfL)
    End Sub

    ''' <summary>Bandeau Sous-Total pour un médecin</summary>
    Private Sub DrawDoctorSubtotal(g As Graphics, fontSubTotal As Font,
                               bSubTotal As Brush, bDark As Brush, bBleu As Brush, penLine As Pen,
                               sfL As StringFormat, sfR As StringFormat,
                               marginLeft As Single, y As Single, totalWidth As Single,
                               xMontant As Single, widthMontant As Single,
                               medName As String, totEsp As Decimal, totCib As Decimal, totChq As Decimal, totMed As Decimal)
        ' Like the practitioner band, this routine draws at the given y without advancing it. The
        ' caller adds 44 between groups and 30 after the last one. The caller passes fontMontant
        ' as fontSubTotal, so the band text uses the 8.6-point bold font.
        Dim rH As Single = 24
        ' The band covers the full totalWidth and is 24 high, the height both callers skip past
        ' before adding their gap.
        Dim r = New RectangleF(marginLeft, y, totalWidth, rH)

        ' The subtotal band is a square fill with rules above and below, unlike the rounded
        ' practitioner band.
        g.FillRectangle(bSubTotal, r)
        g.DrawLine(penLine, marginLeft, y, marginLeft + totalWidth, y)
        g.DrawLine(penLine, marginLeft, y + rH, marginLeft + totalWidth, y + rH)

        ' Libellé de sous-total
        Dim label = $"Sous-total ({medName}) :"
        ' Labels longer than 190 units are cut with an ellipsis by the trimming set in sfL.
        Dim wLab As Single = 190
        ' On A4 the label box runs from x 48 to 238. Because medName is inserted whole, long
        ' practitioner names are the part most likely to be cut here.
        g.DrawString(label, fontSubTotal, bBleu, New RectangleF(marginLeft + 8, y, wLab, rH), sfL)

        ' Champs Espèces, CIB, Chèque, Total
        Dim currentX = marginLeft + wLab + 8
        ' The three payment fields follow one another with 5-unit gaps. On A4 cash spans 238 to
        ' 363, card 368 to 488 and cheque 493 to 618, all to the left of the total box, which
        ' starts at 637.
        Dim wFields As Single = 125

        ' ESPÈCES
        Dim espStr = $"Espèces : {Format(totEsp, "#,##0")}"
        ' Each payment field shows a whole-number amount without the DA suffix; only the total at
        ' the right carries it.
        g.DrawString(espStr, fontSubTotal, bDark, New RectangleF(currentX, y, wFields, rH), sfL)
        currentX += wFields + 5

        ' CIB (légèrement plus serré)
        Dim wFieldsCib As Single = 120
        Dim cibStr = $"CIB : {Format(totCib, "#,##0")}"
        g.DrawString(cibStr, fontSubTotal, bDark, New RectangleF(currentX, y, wFieldsCib, rH), sfL)
        currentX += wFieldsCib + 5

        ' CHÈQUE
        Dim chqStr = $"Chèque : {Format(totChq, "#,##0")}"
        g.DrawString(chqStr, fontSubTotal, bDark, New RectangleF(currentX, y, wFields, rH), sfL)

        ' TOTAL
        Dim totalMedStr = $"Total : {Format(totMed, "#,##0")} DA"
        ' The total is right-aligned to x 779, the same right edge as the amounts in the rows
        ' above.
        g.DrawString(totalMedStr, fontSubTotal, bBleu,
            New RectangleF(xMontant - 30, y, widthMontant + 22, rH), sfR)
    End Sub

    ''' <summary>Mini pied de page avec date d'impression et numéro de page</summary>
    Private Sub DrawFooterInfo(g As Graphics, fontFooter As Font,
                               marginLeft As Single, marginRight As Single,
                               pageHeight As Single, pageNum As Integer)
        ' The footer rule sits 38 units above the paper bottom and the text 32 above, below the
        ' row limit and the summary limit.
        Dim footerY = pageHeight - 32
        ' The footer builds its own StringFormat objects instead of taking the page's, and
        ' disposes them at the end. It needs only a Graphics and a font, so it can be called from
        ' any way out of the page handler.
        Dim sfR = New StringFormat() With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
        Dim sfL = New StringFormat() With {.Alignment = StringAlignment.Near, .LineAlignment = StringAlignment.Center}
        Dim sfC = New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
        ' DimGray from the Brushes class is a shared framework brush. It is used directly and is
        ' not disposed along with the formats below.
        Dim bGray = Brushes.DimGray

        ' The rule's pen is created and disposed here, with the table border colour written out
        ' again as a literal.
        Using penLine = New Pen(Color.FromArgb(220, 226, 235), 1)
            g.DrawLine(penLine, marginLeft, footerY - 6, marginRight, footerY - 6)
        End Using

        ' Date.Now is read on each call, so on a long job the time printed in the footer can
        ' differ from page to page. The quoted à is a literal inside the format pattern.
        Dim printDate = Date.Now.ToString("dd/MM/yyyy 'à' HH:mm:ss")
        ' The signed-in user name appears here on every page. The summary's Édité par line prefers
        ' agentPrint and uses the user name only when agentPrint is blank.
        Dim footerLeft As String = "Imprimé par : " & PublicVar.UserName & " — " & printDate
        ' A blank or missing PublicVar.Foot falls back to the application name.
        Dim footerCenter = If(PublicVar.Foot IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(PublicVar.Foot.ToString()),
                              PublicVar.Foot.ToString().Trim(), "GDENT — Gestion de Cabinet Dentaire")
        Dim footerRight = $"Page {pageNum}"
        g.DrawString(footerLeft, fontFooter, bGray, New RectangleF(marginLeft, footerY, 270, 16), sfL)
        ' On A4 the centre area spans x 310 to 687, between the 270-wide left area and the
        ' 100-wide page number. Long texts are clipped at those edges.
        g.DrawString(footerCenter, fontFooter, bGray, New RectangleF(marginLeft + 270, footerY, marginRight - marginLeft - 370, 16), sfC)
        ' The page number is right-aligned to marginRight, the same edge as the page number in the
        ' header of later pages.
        g.DrawString(footerRight, fontFooter, bGray, New RectangleF(marginRight - 100, footerY, 100, 16), sfR)
        ' The three formats are disposed only after the last DrawString that uses them has run.
        sfR.Dispose()
        sfL.Dispose()
        sfC.Dispose()
    End Sub

End Class
