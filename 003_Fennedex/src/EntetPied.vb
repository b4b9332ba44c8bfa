Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

''' <summary>
''' Modèle d'en-tête / pied pour les impressions au format A5
''' (583 x 827 centièmes de pouce).
'''   L'en-tête présente le logo centré et les coordonnées du médecin.
'''   Le pied présente un filet et le texte de bas de page centré.
'''   Les marges RESPECTENT la marge gauche configurée (PublicVar.A5MrgLeft).
''' </summary>
Public Module EntetPied
    Public Const A5W As Integer = 583
    Public Const A5H As Integer = 827

    ' ===== Palette de couleurs =====
    Public ReadOnly CPrimaire As Color = Color.FromArgb(24, 62, 105)
    Public ReadOnly CAccent As Color = Color.FromArgb(0, 150, 170)
    Public ReadOnly CTexte As Color = Color.FromArgb(45, 52, 64)
    Public ReadOnly CGris As Color = Color.FromArgb(110, 118, 130)
    Public ReadOnly CFond As Color = Color.FromArgb(244, 247, 251)
    Public ReadOnly CBordure As Color = Color.FromArgb(214, 222, 232)

    ' Géométrie (centièmes de pouce).
    ' Marge gauche = marge de base + marge gauche configurée (A5MrgLeft),
    ' marge fixe à droite.
    Private Const MargeDroite As Single = 28.0F
    Private Const MargeBase As Single = 28.0F
    Private Const HauteurPied As Single = 62.0F

    ''' <summary>Marge gauche personnalisée (administration).</summary>
    Private Function MargeGauche() As Single
        Return MargeBase + TwipsToHi(PublicVar.A5MrgLeft)
    End Function

    ''' <summary>Twips -> centièmes de pouce.</summary>
    Public Function TwipsToHi(t As Double) As Single
        Return CSng(t / 14.4)
    End Function

    ' ----- Utilitaires -----

    Public Sub Txt(g As Graphics, s As String, r As RectangleF, size As Single, style As FontStyle,
                   col As Color,
                   Optional align As StringAlignment = StringAlignment.Near,
                   Optional valign As StringAlignment = StringAlignment.Near)
        Using f As New Font("Segoe UI", size, style, GraphicsUnit.Point)
            Using b As New SolidBrush(col)
                Using sf As New StringFormat
                    sf.Alignment = align
                    sf.LineAlignment = valign
                    sf.Trimming = StringTrimming.Word
                    g.DrawString(s, f, b, r, sf)
                End Using
            End Using
        End Using
    End Sub

    Public Function Haut(g As Graphics, s As String, largeur As Single, size As Single, style As FontStyle) As Single
        Using f As New Font("Segoe UI", size, style, GraphicsUnit.Point)
            Return g.MeasureString(s, f, CInt(largeur)).Height
        End Using
    End Function

    ''' <summary>Décalage vertical du haut réellement ENCRÉ du texte,
    ''' via GraphicsPath. Sert à caler le haut du texte à un TOIT exact, de façon
    ''' homogène quel que soit le nombre de lignes.</summary>
    Public Function HautEncreTexte(texte As String, size As Single, style As FontStyle, largeur As Single) As Single
        ' Empty text has no ink offset, so the layout box top is used as is.
        If String.IsNullOrEmpty(texte) Then Return 0.0F
        Using gp As New GraphicsPath()
            Using fam As New FontFamily("Segoe UI")
                Using sf As New StringFormat()
                    sf.Alignment = StringAlignment.Near
                    sf.Trimming = StringTrimming.Word
                    ' AddString takes the em size in world units. Points / 72 * 100 converts it to
                    ' hundredths of an inch, matching the page. The 2000-high box keeps every
                    ' wrapped line inside the path.
                    gp.AddString(texte, fam, CInt(style), size / 72.0F * 100.0F,
                                 New RectangleF(0.0F, 0.0F, largeur, 2000.0F), sf)
                    ' Text made only of spaces produces no points and is treated like empty text.
                    If gp.PointCount = 0 Then Return 0.0F
                    ' Top is the gap between the layout box top and the first inked pixel. The
                    ' caller subtracts it.
                    Return gp.GetBounds().Top
                End Using
            End Using
        End Using
    End Function


    ''' <summary>Première ligne du logo contenant un pixel visible et non blanc.</summary>
    Private Function LigneHautLogo(bmp As Bitmap) As Integer
        For y As Integer = 0 To bmp.Height - 1
            ' Only every other column is sampled, so a mark one pixel wide on an odd column can be
            ' missed.
            For x As Integer = 0 To bmp.Width - 1 Step 2
                Dim c As Color = bmp.GetPixel(x, y)
                ' Nearly transparent pixels (alpha 20 or less) and near-white pixels (every
                ' channel above 245) count as background.
                If c.A > 20 AndAlso (c.R <= 245 OrElse c.G <= 245 OrElse c.B <= 245) Then Return y
            Next
        Next
        ' A logo with no visible pixel is drawn from its own top edge.
        Return 0
    End Function

    ' ----- Rectangle arrondi (chemin GDI+) -----

    Public Function RectArrondi(r As RectangleF, rayon As Single) As GraphicsPath
        ' The radius must not exceed half the width or height, or the corner arcs overlap. The
        ' caller owns the returned path and must dispose it.
        Dim d As Single = rayon * 2.0F
        Dim p As New GraphicsPath()
        p.AddArc(r.X, r.Y, d, d, 180.0F, 90.0F)
        p.AddArc(r.Right - d, r.Y, d, d, 270.0F, 90.0F)
        p.AddArc(r.Right - d, r.Bottom - d, d, d, 0.0F, 90.0F)
        p.AddArc(r.X, r.Bottom - d, d, d, 90.0F, 90.0F)
        p.CloseFigure()
        Return p
    End Function

    Private Function ChargerLogo() As Image
        Try
            Dim lp As String = IO.Path.Combine(Application.StartupPath, "logo.png")
            If Not IO.File.Exists(lp) Then Return Nothing
            Using src As Image = Image.FromFile(lp)
                ' The image is copied into a new Bitmap so logo.png is not kept locked after
                ' loading.
                Return New Bitmap(src)
            End Using
        Catch
            ' Any load failure prints the header without a logo.
            Return Nothing
        End Try
    End Function

    ' ===== En-tête : logo centré / coordonnées du médecin =====

    Public Function DessinerEntete(g As Graphics, Optional avecLogo As Boolean = True) As Single
        ' xFin is the horizontal centre of the printable width, not its right end. The logo is
        ' centred on it. Example: with A5MrgLeft = 0, mg = 28, maxW = 527 and xFin = 291.5.
        Dim mg As Single = MargeGauche()
        Dim maxW As Single = A5W - mg - MargeDroite
        Dim xFin As Single = mg + maxW / 2.0F

        Using gr As New LinearGradientBrush(New RectangleF(0, 0, A5W, 10), CPrimaire, CAccent, LinearGradientMode.Horizontal)
            g.FillRectangle(gr, 0, 0, A5W, 10)
        End Using

        Dim yL As Single = 22.0F
        Dim bottomZone As Single = yL
        Dim xCoord As Single = xFin
        Dim logoPose As Boolean = False

        If avecLogo Then
            Using logo As Image = ChargerLogo()
                If logo IsNot Nothing Then
                    ' The logo height is fixed first, and the width follows the image's aspect
                    ' ratio. Example: a 400x200 logo gives h = 118.1 and w = 236.2.
                    Dim h As Single = 118.11024F
                    Dim w As Single = h * logo.Width / logo.Height
                    ' A very wide logo is capped at the printable width, and its height is
                    ' recomputed to keep the ratio.
                    If w > maxW Then w = maxW : h = w * logo.Height / logo.Width

                    Dim k As Single = h / logo.Height
                    ' Scan du haut RÉEL du logo, on le colle à y=22.
                    Dim logoH As Single = LigneHautLogo(CType(logo, Bitmap)) * k
                    ' Blank top rows are scaled to drawn size and subtracted, so the first inked
                    ' row lands on yL. The image itself can therefore start above yL.
                    Dim logoY As Single = yL - logoH

                    g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    g.DrawImage(logo, xFin - w / 2.0F, logoY, w, h)

                    xCoord = xFin - w / 2.0F
                    bottomZone = logoY + h
                    logoPose = True
                End If
            End Using
        End If

        ' Réserve à gauche du logo pour les coordonnées. Si elle est trop étroite,
        ' les coordonnées passent sous le logo, sur toute la largeur.
        Dim reserveCoord As Single = xCoord - mg - 10.0F
        Dim coordY As Single = yL
        If Not logoPose Then
            reserveCoord = maxW
        ElseIf reserveCoord < 90 Then
            reserveCoord = maxW
            coordY = bottomZone + 8.0F
        End If
        Dim coordX As Single = mg

        ' Coordonnées du médecin : le haut de l'encre est calé sur coordY,
        ' quel que soit le nombre de lignes.
        Dim CoordYTop As Single = coordY - HautEncreTexte(PublicVar.InfosDr, 11.5F, FontStyle.Bold, reserveCoord)
        Dim hDr As Single = Haut(g, PublicVar.InfosDr, reserveCoord, 11.5F, FontStyle.Bold)
        Txt(g, PublicVar.InfosDr, New RectangleF(coordX, CoordYTop, reserveCoord, hDr),
            11.5F, FontStyle.Bold, CPrimaire)

        Dim hSu As Single = Haut(g, PublicVar.InfosSuite, reserveCoord, 8.0F, FontStyle.Regular)
        Txt(g, PublicVar.InfosSuite, New RectangleF(coordX, CoordYTop + hDr + 2.0F, reserveCoord, hSu),
            8.0F, FontStyle.Regular, CGris)

        ' La ligne décorative se place sous le plus bas du logo ou du texte.
        Dim yFinEntete As Single = Math.Max(bottomZone, CoordYTop + hDr + 2.0F + hSu) + 10.0F
        Using gp As New Pen(CBordure, 1.0F)
            g.DrawLine(gp, mg, yFinEntete, mg + maxW, yFinEntete)
        End Using
        Using ak As New SolidBrush(CAccent)
            g.FillRectangle(ak, mg, yFinEntete - 1.5F, 60.0F, 3.0F)
        End Using

        ' The return value is where the body may start. ImprimerA5 adds another 10.
        Return yFinEntete + 6.0F
    End Function

    ' ===== Pied de page : texte centré sous un filet =====

    Public Sub DessinerPied(g As Graphics)
        Dim mg As Single = MargeGauche()
        Dim maxW As Single = A5W - mg - MargeDroite
        ' The footer rule is fixed at 765. The body rectangle in ImprimerA5 ends 10 above it, the
        ' text box runs to 809, and the bottom band fills 813 to 821 of the 827.
        Dim yF As Single = 765

        Using gp As New Pen(CBordure, 1.0F)
            g.DrawLine(gp, mg, yF, mg + maxW, yF)
        End Using
        Using ak As New SolidBrush(CAccent)
            g.FillRectangle(ak, mg + maxW / 2.0F - 30.0F, yF - 1.5F, 60.0F, 3.0F)
        End Using

        Txt(g, PublicVar.Foot, New RectangleF(mg, yF + 6.0F, maxW, 38.0F),
            7.5F, FontStyle.Italic, CGris, StringAlignment.Center, StringAlignment.Near)

        Using gr As New LinearGradientBrush(New RectangleF(0, 813, A5W, 8), CAccent, CPrimaire, LinearGradientMode.Horizontal)
            g.FillRectangle(gr, 0, 813, A5W, 8)
        End Using
    End Sub

    ' ===== Titre de document : titre centré + soulignement centré =====

    Public Function DessinerTitre(g As Graphics, titre As String, y As Single, zone As RectangleF) As Single
        Dim h As Single = Haut(g, titre, zone.Width, 16.0F, FontStyle.Bold)
        Txt(g, titre, New RectangleF(zone.X, y, zone.Width, h), 16.0F, FontStyle.Bold, CPrimaire, StringAlignment.Center)

        Using a As New SolidBrush(CAccent)
            g.FillRectangle(a, zone.X + zone.Width / 2.0F - 28.0F, y + h + 2.0F, 56.0F, 3.0F)
        End Using
        ' The underline occupies y + h + 2 to y + h + 5. The next content starts 9 below it.
        Return y + h + 14.0F
    End Function

    ' ===== Ville + date (droite) =====

    Public Function DessinerVilleDate(g As Graphics, y As Single, zone As RectangleF) As Single
        ' PublicVar.FDT is the format string for the current date and time.
        Dim s As String = PublicVar.Ville & ", Le " & Now.ToString(PublicVar.FDT)
        Txt(g, s, New RectangleF(zone.X, y, zone.Width, 20.0F), 9.5F, FontStyle.Regular, CTexte, StringAlignment.Far)
        Return y + 26.0F
    End Function

    ' ===== Pilote d'impression A5 =====

    Public Sub ImprimerA5(corps As Action(Of Graphics, RectangleF),
                          Optional apercu As Boolean = False,
                          Optional nomDoc As String = "Document A5",
                          Optional avecLogo As Boolean = True)
        Using doc As New PrintDocument()
            If Not String.IsNullOrEmpty(PublicVar.A5Printer) Then
                doc.PrinterSettings.PrinterName = PublicVar.A5Printer
            End If
            doc.DocumentName = nomDoc
            doc.DefaultPageSettings.PaperSize = New PaperSize("A5", A5W, A5H)
            doc.DefaultPageSettings.Margins = New Margins(0, 0, 0, 0)

            AddHandler doc.PrintPage,
                Sub(s, e)
                    Dim g As Graphics = e.Graphics
                    ' Marge matérielle soustraite : l'origine (0,0) = coin réel de la page
                    g.TranslateTransform(-e.PageSettings.HardMarginX, -e.PageSettings.HardMarginY)
                    g.SmoothingMode = SmoothingMode.AntiAlias
                    g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit

                    ' The header is drawn first because its height decides where the body
                    ' rectangle starts.
                    Dim yb As Single = DessinerEntete(g, avecLogo)
                    DessinerPied(g)

                    Dim mg As Single = MargeGauche()
                    ' The body runs from 10 below the header to 10 above the footer rule. Example:
                    ' yb = 150 gives a rectangle 595 high from y = 160 to 755.
                    Dim r As New RectangleF(mg, yb + 10.0F, A5W - mg - MargeDroite, 765.0F - yb - 20.0F)
                    If corps IsNot Nothing Then corps.Invoke(g, r)
                    ' Each document is always a single page. The handler runs again for each
                    ' preview render or print, so the logo is reloaded every time.
                    e.HasMorePages = False
                End Sub

            If apercu Then
                Using pv As New PrintPreviewDialog()
                    pv.Document = doc
                    pv.WindowState = FormWindowState.Maximized
                    pv.ShowDialog()
                End Using
            Else
                doc.Print()
            End If
        End Using
    End Sub
End Module
