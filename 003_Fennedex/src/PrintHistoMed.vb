' Prints a care-history report from a DataTable onto A4 portrait pages, either straight to a
' printer or through a maximized preview dialog. The report covers a date range and an optional
' practitioner. The constructor cleans the inputs, picks a printer and sums the Total, vers and
' Reste columns once. Imprimer and Apercu both refuse an empty table and build a fresh
' PrintDocument through CreerDocument. The PrintPage handler draws the header, a metadata box and
' as many table rows as fit, using _rowIndex and _pageNumber across page events to resume on the
' next page. After the last row it adds a totals summary box, on a page of its own if needed, and
' every page gets a footer.
Imports System.Drawing.Printing

Public Class PrintHistoMed

    ''' <summary>
    ''' OnPrintPage reads the columns dates, patient, Soin, typesoin, med, Total, vers and Reste by
    ''' name for every row, and it does not check that they exist.
    ''' </summary>
    Private _dt As DataTable
    Private _dateDebut As Date
    Private _dateFin As Date
    Private _medecin As String
    Private _printerName As String

    ''' <summary>
    ''' Holds the index of the next row to draw and keeps its value between PrintPage events, so
    ''' each page continues where the previous one stopped. CreerDocument and OnBeginPrint reset it
    ''' to zero.
    ''' </summary>
    Private _rowIndex As Integer = 0
    ''' <summary>
    ''' Incremented at the start of each page, so the first page prints as "Page 1".
    ''' </summary>
    Private _pageNumber As Integer = 0

    ''' <summary>
    ''' These totals are filled once, by CalculerTotaux in the constructor, and are shown only in
    ''' the summary box after the last row.
    ''' </summary>
    Private _totalGeneral As Decimal = 0
    Private _totalVers As Decimal = 0
    Private _totalReste As Decimal = 0

    Public Sub New(ByVal dt As DataTable,
                   ByVal dateDebut As Date,
                   ByVal dateFin As Date,
                   ByVal medecin As String,
                   Optional ByVal printerName As String = "")
        _dt = dt
        _dateDebut = dateDebut
        _dateFin = dateFin
        ' A null or blank practitioner becomes "", which the metadata box prints as "Tous les
        ' praticiens".
        _medecin = If(Not String.IsNullOrWhiteSpace(medecin), medecin.Trim(), "")
        ' The printer is chosen in this order: the explicit argument, then PublicVar.A4Printer if
        ' it is non-blank, otherwise PublicVar.A5Printer. Imprimer ignores the result when it is
        ' blank.
        _printerName = If(Not String.IsNullOrWhiteSpace(printerName), printerName,
                          If(Not String.IsNullOrWhiteSpace(PublicVar.A4Printer),
                             PublicVar.A4Printer, PublicVar.A5Printer))
        ' The sums are taken here, at construction, not when printing, so they reflect the table's
        ' rows as they were at this moment.
        CalculerTotaux()
    End Sub

    '------------------------------------------------------------
    '  TOTAUX GLOBAUX
    '------------------------------------------------------------
    Private Sub CalculerTotaux()
        ' Resets the totals first, so calling this again recomputes them instead of adding to the
        ' old sums.
        _totalGeneral = 0 : _totalVers = 0 : _totalReste = 0
        ' A null table leaves all three totals at zero, and Imprimer and Apercu then stop before
        ' printing.
        If _dt Is Nothing Then Exit Sub
        For Each row As DataRow In _dt.Rows
            Dim t As Decimal = 0, v As Decimal = 0, r As Decimal = 0
            ' A missing column or a DBNull cell adds 0 to the sum. The value goes through
            ' Convert.ToString and Decimal.TryParse with the current culture, and a failed parse
            ' also leaves 0 because TryParse sets its output to zero.
            If _dt.Columns.Contains("Total") AndAlso Not IsDBNull(row("Total")) Then
                Decimal.TryParse(Convert.ToString(row("Total")), t)
            End If
            If _dt.Columns.Contains("vers") AndAlso Not IsDBNull(row("vers")) Then
                Decimal.TryParse(Convert.ToString(row("vers")), v)
            End If
            If _dt.Columns.Contains("Reste") AndAlso Not IsDBNull(row("Reste")) Then
                Decimal.TryParse(Convert.ToString(row("Reste")), r)
            End If
            _totalGeneral += t : _totalVers += v : _totalReste += r
        Next
    End Sub

    Public Sub Imprimer()
        ' Both entry points share this guard, so an empty table only shows an information box and
        ' no document is ever created.
        If _dt Is Nothing OrElse _dt.Rows.Count = 0 Then
            MessageBox.Show("Aucune donnée d'historique à imprimer pour ces critères.",
                            "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            Dim doc As PrintDocument = CreerDocument()
            ' The printer is only overridden when a name was resolved; otherwise PrintDocument
            ' keeps the system default printer.
            If Not String.IsNullOrWhiteSpace(_printerName) Then doc.PrinterSettings.PrinterName = _printerName
            ' Print runs synchronously and raises BeginPrint and then PrintPage once per page.
            ' Exceptions from drawing reach the Catch below.
            doc.Print()
        Catch ex As Exception
            MessageBox.Show("Impossible d'imprimer l'historique des soins : " & ex.Message,
                            "Erreur impression", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The parent, when given, owns the modal preview so the dialog stays in front of that window.
    ''' </summary>
    Public Sub Apercu(Optional ByVal parent As System.Windows.Forms.IWin32Window = Nothing)
        If _dt Is Nothing OrElse _dt.Rows.Count = 0 Then
            MessageBox.Show("Aucune donnée d'historique à imprimer pour ces critères.",
                            "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            Dim doc As PrintDocument = CreerDocument()
            ' The preview renders the document through BeginPrint and PrintPage. Printing from the
            ' preview's toolbar runs them again, which is why the counters are reset in
            ' OnBeginPrint.
            Using aper As New PrintPreviewDialog()
                aper.Document = doc
                aper.WindowState = FormWindowState.Maximized
                If parent IsNot Nothing Then aper.ShowDialog(parent) Else aper.ShowDialog()
            End Using
        Catch ex As Exception
            MessageBox.Show("Impossible d'ouvrir l'aperçu avant impression : " & ex.Message,
                            "Erreur aperçu", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '============================================================
    '  CRÉATION DU DOCUMENT (A4 Portrait)
    '============================================================
    Private Function CreerDocument() As PrintDocument
        ' Clears the paging state so a new document always starts at the first row and page 1.
        _rowIndex = 0 : _pageNumber = 0
        Dim doc As New PrintDocument() With {
          .DocumentName = "Historique_Soins_" & _dateDebut.ToString("yyyyMMdd") & "_" & _dateFin.ToString("yyyyMMdd")
        }
        ' PaperSize takes hundredths of an inch: 827 x 1169 is 8.27 x 11.69 in, which is A4.
        doc.DefaultPageSettings.PaperSize = New PaperSize("A4", 827, 1169)
        doc.DefaultPageSettings.Landscape = False
        ' OnPrintPage uses its own hard-coded 35-unit margin and page size rather than
        ' e.MarginBounds, so these values and the ones there must be changed together.
        doc.DefaultPageSettings.Margins = New Margins(35, 35, 35, 35)
        AddHandler doc.BeginPrint, AddressOf OnBeginPrint
        AddHandler doc.PrintPage, AddressOf OnPrintPage
        Return doc
    End Function

    ''' <summary>
    ''' BeginPrint fires at the start of every rendering pass, including each preview or print run.
    ''' Resetting here makes a second pass start again from the first row.
    ''' </summary>
    Private Sub OnBeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs)
        _rowIndex = 0 : _pageNumber = 0
    End Sub

    '============================================================
    '  RENDU PAGE PAR PAGE
    '============================================================
    Private Sub OnPrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim g As Graphics = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit

        _pageNumber += 1

        '=== MISE EN PAGE A4 PORTRAIT ===
        Dim pageW As Integer = 827
        ' The geometry matches the PaperSize set in CreerDocument. The content width is cw = 827 -
        ' 2 x 35 = 757.
        Dim pageH As Integer = 1169
        Dim ml As Integer = 35
        Dim cw As Integer = pageW - ml * 2

        '=== PALETTE ===
        Dim cBlueDark As Color = Color.FromArgb(24, 62, 105)
        Dim cCyan As Color = Color.FromArgb(0, 121, 140)

        Dim cBodyDark As Color = Color.FromArgb(40, 40, 40)
        Dim cBodyGray As Color = Color.FromArgb(115, 120, 128)

        Dim cPeriodBg As Color = Color.FromArgb(240, 245, 248)
        Dim cRowAlt As Color = Color.FromArgb(250, 252, 253)
        Dim cLine As Color = Color.FromArgb(220, 226, 232)

        Using fBigTitle As New Font("Segoe UI", 14, FontStyle.Bold),
              fName As New Font("Segoe UI", 11, FontStyle.Bold),
              fSmall As New Font("Segoe UI", 8.5, FontStyle.Regular),
              fSmallBold As New Font("Segoe UI", 8.5, FontStyle.Bold),
              fBody As New Font("Segoe UI", 8.5, FontStyle.Regular),
              fBodyBold As New Font("Segoe UI", 8.5, FontStyle.Bold),
              fFoot As New Font("Segoe UI", 8, FontStyle.Regular)

            Using bBodyDark As New SolidBrush(cBodyDark),
                  bBodyGray As New SolidBrush(cBodyGray),
                  bBlueDark As New SolidBrush(cBlueDark),
                  bCyan As New SolidBrush(cCyan),
                  bWhite As New SolidBrush(Color.White)

                Using penLine As New Pen(cLine, 1),
                      penAccent As New Pen(cCyan, 2)

                    Using fmtC As New StringFormat() With {.Alignment = StringAlignment.Center},
                          fmtR As New StringFormat() With {.Alignment = StringAlignment.Far},
                          fmtL As New StringFormat() With {.Alignment = StringAlignment.Near, .LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter},
                          fmtVM As New StringFormat() With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center},
                          fmtC2 As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}

                    ' y is the vertical cursor. Every block below draws at y and then moves it
                    ' down, so inserting a block means adding its height to y.
                    Dim y As Single = 28

                    '=== EN-TÊTE ===
                    Dim logoPath As String = IO.Path.Combine(Application.StartupPath, "logo.png")
                    ' The logo is drawn as a 50 x 50 square. If the file cannot be loaded, the
                    ' empty Catch skips it and the page still prints.
                    Dim iconH As Integer = 50
                    If IO.File.Exists(logoPath) Then
                        Try
                            Using imgLogo As New Bitmap(logoPath)
                                g.DrawImage(imgLogo, CSng(ml), y, iconH, iconH)
                            End Using
                        Catch
                        End Try
                    End If
                    ' With logo.png present the header text starts at 35 + 50 + 12 = 97; otherwise
                    ' it starts at the left margin, 35.
                    Dim infoX As Single = If(IO.File.Exists(logoPath), ml + iconH + 12, ml)

                    ' Line breaks in the practitioner's details are flattened to spaces, so they
                    ' print as a single bold line.
                    Dim line1 As String = If(PublicVar.InfosDr, "").Replace(vbCrLf, " ").Replace(vbLf, " ").Trim()
                    If Not String.IsNullOrEmpty(line1) Then
                        g.DrawString(line1, fName, bBlueDark, infoX, y)
                    End If
                    If Not String.IsNullOrEmpty(PublicVar.InfosSuite) Then
                        ' The box width leaves 180 units at the right for the date block. With a
                        ' logo, the width is 757 - 62 - 180 = 515, and the text wraps within a
                        ' height of 32.
                        g.DrawString(PublicVar.InfosSuite, fSmall, bBodyGray, New RectangleF(infoX, y + 18, cw - (infoX - ml) - 180, 32))
                    End If

                    Dim villeDrawn As String = If(Not String.IsNullOrWhiteSpace(PublicVar.Ville),
                                              PublicVar.Ville.Trim() & ", le " & DateTime.Now.ToString("dd/MM/yyyy"),
                                              "Date : " & DateTime.Now.ToString("dd/MM/yyyy"))
                    g.DrawString(villeDrawn, fSmall, bBodyDark,
                             New RectangleF(pageW - ml - 200, y, 200, 18), fmtR)

                    ' The header band is max(50, 42) + 6 = 56 units tall, so the accent line sits
                    ' at y = 84.
                    y += Math.Max(iconH, 42) + 6
                    g.DrawLine(penAccent, ml, y, pageW - ml, y)
                    y += 10

                    '=== TITRE H1 CENTRÉ ===
                    g.DrawString("HISTORIQUE DES SOINS", fBigTitle, bBlueDark,
                             New RectangleF(ml, y, cw, 24), fmtC)
                    y += 26

                    '=== ENCADRÉ MÉTADONNÉES ===
                    Dim metaBox As New RectangleF(ml, y, cw, 34)
                    Using gp As Drawing2D.GraphicsPath = CreerRoundRect(metaBox, 6)
                        Using bg As New SolidBrush(cPeriodBg)
                            g.FillPath(bg, gp)
                        End Using
                        Using pn As New Pen(cLine, 1)
                            g.DrawPath(pn, gp)
                        End Using
                    End Using

                    Dim periodeTexte As String = "Période : Du " & _dateDebut.ToString("dd/MM/yyyy") & " au " & _dateFin.ToString("dd/MM/yyyy")
                    g.DrawString(periodeTexte, fSmallBold, bBlueDark, ml + 12, metaBox.Y + 9)

                    Dim medTxt As String = If(Not String.IsNullOrEmpty(_medecin),
                                          "Praticien : " & _medecin,
                                          "Praticien : Tous les praticiens")
                    g.DrawString(medTxt, fSmallBold, bBodyDark, ml + 280, metaBox.Y + 9)

                    Dim nbActes As String = "Total actes : " & _dt.Rows.Count.ToString()
                    g.DrawString(nbActes, fSmallBold, bCyan,
                             New RectangleF(pageW - ml - 160, metaBox.Y + 9, 148, 18), fmtR)
                    ' Continues 12 units below the 34-unit metadata box, whatever text was drawn
                    ' inside it.
                    y = metaBox.Bottom + 12

                    '=== EN-TÊTE DU TABLEAU ===
                    Dim colDate As Single = 75
                    ' The widths are 75 + 150 + 152 + 80 + 75 + 75 + 75 + 75 = 757, exactly cw, so
                    ' widening one column means narrowing another.
                    Dim colPatient As Single = 150
                    Dim colSoin As Single = 152
                    Dim colType As Single = 80
                    Dim colPraticien As Single = 75
                    Dim colTotal As Single = 75
                    Dim colVers As Single = 75
                    Dim colReste As Single = 75

                    ' Each left edge is the previous edge plus the previous width, so colX7 = 717
                    ' and the Reste column ends at 792 = 827 - 35.
                    Dim colX0 As Single = ml
                    Dim colX1 As Single = colX0 + colDate
                    Dim colX2 As Single = colX1 + colPatient
                    Dim colX3 As Single = colX2 + colSoin
                    Dim colX4 As Single = colX3 + colType
                    Dim colX5 As Single = colX4 + colPraticien
                    Dim colX6 As Single = colX5 + colTotal
                    Dim colX7 As Single = colX6 + colVers

                    Dim rowH As Single = 24
                    Dim headerArea As New RectangleF(ml, y, cw, rowH)
                    Using bgHead As New SolidBrush(cBlueDark)
                        g.FillRectangle(bgHead, headerArea)
                    End Using
                    g.DrawString("Date", fSmallBold, bWhite, New RectangleF(colX0 + 4, y, colDate - 8, rowH), fmtL)
                    g.DrawString("Patient", fSmallBold, bWhite, New RectangleF(colX1 + 4, y, colPatient - 8, rowH), fmtL)
                    g.DrawString("Soin / Acte", fSmallBold, bWhite, New RectangleF(colX2 + 4, y, colSoin - 8, rowH), fmtL)
                    g.DrawString("Type", fSmallBold, bWhite, New RectangleF(colX3 + 4, y, colType - 8, rowH), fmtL)
                    g.DrawString("Praticien", fSmallBold, bWhite, New RectangleF(colX4 + 4, y, colPraticien - 8, rowH), fmtL)
                    g.DrawString("Total", fSmallBold, bWhite, New RectangleF(colX5 + 4, y, colTotal - 8, rowH), fmtVM)
                    g.DrawString("Versé", fSmallBold, bWhite, New RectangleF(colX6 + 4, y, colVers - 8, rowH), fmtVM)
                    g.DrawString("Reste", fSmallBold, bWhite, New RectangleF(colX7 + 4, y, colReste - 8, rowH), fmtVM)
                    y += rowH

                    ' Rows stop at 1069. This keeps clear of the footer rule drawn at 1124 by
                    ' DessinerPiedDePage.
                    Dim tableEndY As Single = pageH - 100

                    '=== LIGNES DU TABLEAU ===
                    While _rowIndex < _dt.Rows.Count
                        ' Each page repeats the letterhead, metadata box and column header before
                        ' continuing from _rowIndex.
                        Dim row As DataRow = _dt.Rows(_rowIndex)
                        Dim lineH As Single = 21

                        ' When a 21-unit row would cross tableEndY, the page ends without
                        ' incrementing _rowIndex, so the same row is drawn first on the next page.
                        If y + lineH > tableEndY Then
                            e.HasMorePages = True
                            DessinerPiedDePage(g, fFoot, bBodyGray, penLine, ml, cw, pageW, pageH, _pageNumber)
                            Exit Sub
                        End If

                        ' Shading uses the global row index rather than the position on the page,
                        ' so the stripes alternate without a break across pages.
                        If _rowIndex Mod 2 = 1 Then
                            Using bgAlt As New SolidBrush(cRowAlt)
                                g.FillRectangle(bgAlt, CSng(ml), y, cw, lineH)
                            End Using
                        End If

                        ' A non-null "dates" value must be convertible by Convert.ToDateTime;
                        ' otherwise the exception ends printing through the caller's Catch.
                        Dim strDateSeance As String = If(Not IsDBNull(row("dates")), Convert.ToDateTime(row("dates")).ToString("dd/MM/yyyy"), "")
                        Dim strPatient As String = If(Not IsDBNull(row("patient")), Convert.ToString(row("patient")).Trim(), "")
                        Dim strSoin As String = If(Not IsDBNull(row("Soin")), Convert.ToString(row("Soin")).Trim(), "")
                        Dim strTypeSoin As String = If(Not IsDBNull(row("typesoin")), Convert.ToString(row("typesoin")).Trim(), "")
                        Dim strPraticien As String = If(Not IsDBNull(row("med")), Convert.ToString(row("med")).Trim(), "")

                        Dim parsedTotal As Decimal = 0
                        Dim parsedVers As Decimal = 0
                        Dim parsedReste As Decimal = 0

                        ' These per-row values follow the same null and parse rules as
                        ' CalculerTotaux, but they are only used for display here.
                        If Not IsDBNull(row("Total")) Then Decimal.TryParse(Convert.ToString(row("Total")), parsedTotal)
                        If Not IsDBNull(row("vers")) Then Decimal.TryParse(Convert.ToString(row("vers")), parsedVers)
                        If Not IsDBNull(row("Reste")) Then Decimal.TryParse(Convert.ToString(row("Reste")), parsedReste)

                        g.DrawString(strDateSeance, fBody, bBodyDark, New RectangleF(colX0 + 4, y, colDate - 8, lineH), fmtL)
                        g.DrawString(strPatient, fBodyBold, bBodyDark, New RectangleF(colX1 + 4, y, colPatient - 8, lineH), fmtL)
                        g.DrawString(strSoin, fBody, bBodyDark, New RectangleF(colX2 + 4, y, colSoin - 8, lineH), fmtL)
                        g.DrawString(strTypeSoin, fBody, bBodyGray, New RectangleF(colX3 + 4, y, colType - 8, lineH), fmtL)
                        g.DrawString(strPraticien, fBody, bBodyGray, New RectangleF(colX4 + 4, y, colPraticien - 8, lineH), fmtL)

                        ' Zero or negative amounts print as "-". N0 rounds to whole units, so
                        ' 1500.6 shows as 1,501 under a culture that groups with commas.
                        Dim strTotal As String = If(parsedTotal > 0, parsedTotal.ToString("N0"), "-")
                        Dim strVers As String = If(parsedVers > 0, parsedVers.ToString("N0"), "-")
                        Dim strReste As String = If(parsedReste > 0, parsedReste.ToString("N0"), "-")

                        g.DrawString(strTotal, fBodyBold, bBlueDark, New RectangleF(colX5 + 4, y, colTotal - 8, lineH), fmtVM)
                        g.DrawString(strVers, fBodyBold, bCyan, New RectangleF(colX6 + 4, y, colVers - 8, lineH), fmtVM)
                        ' A positive balance is highlighted in crimson; zero or negative balances
                        ' stay gray.
                        g.DrawString(strReste, fBody, If(parsedReste > 0, Brushes.Crimson, bBodyGray), New RectangleF(colX7 + 4, y, colReste - 8, lineH), fmtVM)

                        ' The separator runs from the first column's edge to the right margin,
                        ' under every row.
                        g.DrawLine(penLine, colX0, y + lineH, pageW - ml, y + lineH)
                        y += lineH
                        _rowIndex += 1
                    End While

                    '=== BLOC RÉCAPITULATIF DES TOTAUX ===
                    If _rowIndex >= _dt.Rows.Count Then
                        ' The summary needs 70 units (a 10-unit gap plus the 55-unit box, with
                        ' slack). Without them a new page starts, and since _rowIndex already
                        ' equals the row count, that page shows the headers followed directly by
                        ' the summary.
                        If y + 70 > tableEndY Then
                            e.HasMorePages = True
                            DessinerPiedDePage(g, fFoot, bBodyGray, penLine, ml, cw, pageW, pageH, _pageNumber)
                            Exit Sub
                        End If

                        y += 10
                        Dim totalBox As New RectangleF(ml, y, cw, 55)
                        Using gp As Drawing2D.GraphicsPath = CreerRoundRect(totalBox, 6)
                            Using bg As New SolidBrush(cPeriodBg)
                                g.FillPath(bg, gp)
                            End Using
                            Using pn As New Pen(cLine, 1)
                                g.DrawPath(pn, gp)
                            End Using
                        End Using

                        ' The box is split into four equal cells: 757 / 4 = 189.25 units each.
                        Dim colWidth As Single = cw / 4
                        g.DrawString("NOMBRE D'ACTES", fSmallBold, bBodyGray, New RectangleF(ml, y + 8, colWidth, 16), fmtC)
                        g.DrawString(_dt.Rows.Count.ToString(), fBodyBold, bBodyDark, New RectangleF(ml, y + 26, colWidth, 20), fmtC)

                        g.DrawString("TOTAL DES SOINS", fSmallBold, bBodyGray, New RectangleF(ml + colWidth, y + 8, colWidth, 16), fmtC)
                        g.DrawString(_totalGeneral.ToString("N2") & " DA", fBodyBold, bBlueDark, New RectangleF(ml + colWidth, y + 26, colWidth, 20), fmtC)

                        g.DrawString("TOTAL VERSÉ", fSmallBold, bBodyGray, New RectangleF(ml + colWidth * 2, y + 8, colWidth, 16), fmtC)
                        g.DrawString(_totalVers.ToString("N2") & " DA", fBodyBold, bCyan, New RectangleF(ml + colWidth * 2, y + 26, colWidth, 20), fmtC)

                        g.DrawString("RESTE TOTAL DÛ", fSmallBold, bBodyGray, New RectangleF(ml + colWidth * 3, y + 8, colWidth, 16), fmtC)
                        ' A new red brush is created only for a positive balance and disposed
                        ' right after use. The shared bBlueDark belongs to the enclosing Using
                        ' block and is not disposed here.
                        Dim rBrush As Brush = If(_totalReste > 0, New SolidBrush(Color.FromArgb(195, 45, 45)), bBlueDark)
                        g.DrawString(_totalReste.ToString("N2") & " DA", fBodyBold, rBrush, New RectangleF(ml + colWidth * 3, y + 26, colWidth, 20), fmtC)
                        If _totalReste > 0 Then rBrush.Dispose()

                        ' Clearing HasMorePages ends the document after this page.
                        e.HasMorePages = False
                    End If
                    ' Every page, including the last, ends with the footer; the early exits above
                    ' draw it themselves before returning.
                    DessinerPiedDePage(g, fFoot, bBodyGray, penLine, ml, cw, pageW, pageH, _pageNumber)

                    End Using
                End Using
            End Using
        End Using
    End Sub

    Private Sub DessinerPiedDePage(ByVal g As Graphics,
                                   ByVal fFoot As Font,
                                   ByVal bGray As Brush,
                                   ByVal penLine As Pen,
                                   ByVal ml As Integer,
                                   ByVal cw As Integer,
                                   ByVal pw As Integer,
                                   ByVal ph As Integer,
                                   ByVal pageNum As Integer)
        ' The footer rule sits at 1169 - 45 = 1124. The PublicVar.Foot text goes 4 units below it
        ' and the page number at 1146, right-aligned.
        Dim fy As Single = ph - 45
        g.DrawLine(penLine, ml, fy, pw - ml, fy)
        Using fmtC As New StringFormat() With {.Alignment = StringAlignment.Center},
              fmtR As New StringFormat() With {.Alignment = StringAlignment.Far}
        If Not String.IsNullOrEmpty(PublicVar.Foot) Then
            g.DrawString(PublicVar.Foot, fFoot, bGray, New RectangleF(ml, fy + 4, cw, 18), fmtC)
        End If
        g.DrawString("Page " & pageNum.ToString(), fFoot, bGray, New RectangleF(ml, fy + 22, cw, 14), fmtR)
        End Using
    End Sub

    ''' <summary>
    ''' The path is built from four quarter-circle arcs, clockwise from the top-left corner, each in
    ''' a square of side 2 x radius. CloseFigure draws the straight edges between them. A radius of
    ''' 6 gives 12-unit corner squares.
    ''' </summary>
    Private Function CreerRoundRect(ByVal r As RectangleF, ByVal radius As Single) As Drawing2D.GraphicsPath
        Dim p As New Drawing2D.GraphicsPath()
        Dim dia As Single = radius * 2
        p.AddArc(r.X, r.Y, dia, dia, 180, 90)
        p.AddArc(r.Right - dia, r.Y, dia, dia, 270, 90)
        p.AddArc(r.Right - dia, r.Bottom - dia, dia, dia, 0, 90)
        p.AddArc(r.X, r.Bottom - dia, dia, dia, 90, 90)
        p.CloseFigure()
        Return p
    End Function

End Class
