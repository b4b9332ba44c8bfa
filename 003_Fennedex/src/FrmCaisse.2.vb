' Paints the data cells of the FlexCaisse grid by hand instead of letting the grid draw them. The
' OwnerDrawCell handler fills each cell's background from the selection and row parity, then hands
' off to one of three renderers depending on which mode menu item is checked, then marks the cell
' handled. Each renderer re-reads the cell text from TextMatrix and creates and disposes its own
' fonts and brushes for every cell. The V1 renderer also reads other columns of the same row (10
' and 14) to pick colours and payment badges. V2 and V3 are simpler layouts that only split text
' columns from numeric ones.
Imports System.Drawing.Drawing2D

Partial Public Class FrmCaisse
    Inherits Form

#Region "Grille de caisse - OwnerDrawCell modes"

    ' Data rows only: the header row stays drawn by the grid.
    Private Sub FlexCaisse_OwnerDrawCell(sender As Object, e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles FlexCaisse.OwnerDrawCell
        ' A negative column index also returns early, before e.Handled is set, so the grid keeps
        ' painting such cells itself.
        If e.Row < 1 OrElse e.Col < 0 Then Exit Sub
        ' Selection is judged by the grid's current row alone, so every cell of that row gets
        ' BackColorSel whatever column the cursor is in.
        Dim isSelected As Boolean = (e.Row = FlexCaisse.Row)
        ' For unselected rows, even rows take BackColorAlternate and odd rows take BackColor: row
        ' 2 gets the alternate colour, row 3 the plain one.
        Dim bg As Color = If(isSelected, FlexCaisse.BackColorSel, If(e.Row Mod 2 = 0, FlexCaisse.BackColorAlternate, FlexCaisse.BackColor))
        Using b As New SolidBrush(bg)
            ' The background is filled before any text so that every mode draws on a fresh, fully
            ' covered cell.
            e.Graphics.FillRectangle(b, e.Bounds)
        End Using
        ' V1 wins if both V1 and V2 are checked, and V3 is the fallback when neither is.
        If MenuV1.Checked Then
            DrawCellModeV1(e.Graphics, e, isSelected)
        ElseIf MenuV2.Checked Then
            DrawCellModeV2(e.Graphics, e, isSelected)
        Else
            DrawCellModeV3(e.Graphics, e, isSelected)
        End If
        ' Setting Handled stops the grid from drawing its own text over what was just painted,
        ' which would otherwise show every value twice.
        e.Handled = True
    End Sub

    ' Draw a single cell based on current mode
    Private Sub DrawCellModeV1(g As Graphics, e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs, isSelected As Boolean)
        ' The raw stored text is used rather than the grid's formatted display, so each column
        ' below does its own trimming and number formatting.
        Dim s As String = Me.FlexCaisse.TextMatrix(e.Row, e.Col)

        Select Case e.Col
            Case 1 ' Nom
                Dim s1 As String = s.Trim()
                Using f As New Font("Segoe UI", 9.5F, FontStyle.Bold)
                    Using b As New SolidBrush(Color.FromArgb(15, 23, 42))
                        Dim sf As New StringFormat()
                        sf.Alignment = StringAlignment.Near
                        sf.LineAlignment = StringAlignment.Center
                        sf.Trimming = StringTrimming.EllipsisCharacter
                        ' The selected row's names are indented 14 px instead of 8. For a 100 px
                        ' cell that is selected, the text box starts at Left+14 and is 82 px wide
                        ' (100-14-4). Math.Max keeps the width at zero or above for very narrow
                        ' columns.
                        Dim leftPad As Integer = If(isSelected, 14, 8)
                        Dim r As New RectangleF(e.Bounds.Left + leftPad, e.Bounds.Top, Math.Max(0, e.Bounds.Width - leftPad - 4), e.Bounds.Height)
                        g.DrawString(s1, f, b, r, sf)
                    End Using
                End Using

            Case 2 ' Catalogue
                Dim s2 As String = s.Trim()
                Using f As New Font("Segoe UI", 9.0F, FontStyle.Regular)
                    Using b As New SolidBrush(Color.FromArgb(30, 41, 59))
                        Dim sf As New StringFormat()
                        sf.Alignment = StringAlignment.Near
                        sf.LineAlignment = StringAlignment.Center
                        sf.Trimming = StringTrimming.EllipsisCharacter
                        ' Subtracting 16 leaves 8 px of margin on each side; trimming adds an
                        ' ellipsis when the text does not fit.
                        Dim r As New RectangleF(e.Bounds.Left + 8, e.Bounds.Top, Math.Max(0, e.Bounds.Width - 16), e.Bounds.Height)
                        g.DrawString(s2, f, b, r, sf)
                    End Using
                End Using

            Case 3 ' Dent
                Dim s3 As String = s.Trim()
                ' A blank Dent cell draws nothing, so only the background fill from the handler
                ' shows.
                If Not String.IsNullOrEmpty(s3) Then
                    Using f As New Font("Segoe UI", 8.5F, FontStyle.Regular)
                        Using b As New SolidBrush(Color.FromArgb(100, 116, 139))
                            Dim sf As New StringFormat()
                            sf.Alignment = StringAlignment.Near
                            sf.LineAlignment = StringAlignment.Center
                            sf.Trimming = StringTrimming.EllipsisCharacter
                            Dim r As New RectangleF(e.Bounds.Left + 8, e.Bounds.Top, Math.Max(0, e.Bounds.Width - 16), e.Bounds.Height)
                            g.DrawString(s3, f, b, r, sf)
                        End Using
                    End Using
                End If

            Case 4 ' Médecin
                Dim s4 As String = s.Trim()
                If Not String.IsNullOrEmpty(s4) Then
                    Using f As New Font("Segoe UI", 8.5F, FontStyle.Bold)
                        Using b As New SolidBrush(Color.FromArgb(71, 85, 105))
                            Dim sf As New StringFormat()
                            sf.Alignment = StringAlignment.Near
                            sf.LineAlignment = StringAlignment.Center
                            sf.Trimming = StringTrimming.EllipsisCharacter
                            Dim r As New RectangleF(e.Bounds.Left + 6, e.Bounds.Top, Math.Max(0, e.Bounds.Width - 12), e.Bounds.Height)
                            ' Every "Dr. " and then every "Dr " found anywhere in the value is
                            ' removed, and a single "Dr. " is put back. So "Dr X", "Dr. X" and "X"
                            ' all render as "Dr. X" and the prefix is never doubled.
                            Dim displayName As String = s4.Replace("Dr. ", "").Replace("Dr ", "")
                            g.DrawString("Dr. " & displayName, f, b, r, sf)
                        End Using
                    End Using
                End If

            Case 5 ' Avance
                ' Val reads only the leading numeric part, ignores blanks and uses '.' as the
                ' decimal separator. It returns 0 for empty or non-numeric text, so a blank cell
                ' shows "0".
                Dim avance As Double = Val(s)
                ' The "#,##0" format rounds to whole units and groups thousands with the current
                ' culture's separator. For example, "12500.6" becomes 12,501 with a comma group
                ' separator.
                Dim s5 As String = If(avance <> 0, avance.ToString("#,##0"), "0")
                Using f As New Font("Segoe UI", 9.0F, FontStyle.Regular)
                    Using b As New SolidBrush(Color.FromArgb(71, 85, 105))
                        Dim sf As New StringFormat()
                        sf.Alignment = StringAlignment.Far
                        sf.LineAlignment = StringAlignment.Center
                        Dim r As New RectangleF(e.Bounds.Left + 4, e.Bounds.Top, Math.Max(0, e.Bounds.Width - 12), e.Bounds.Height)
                        g.DrawString(s5, f, b, r, sf)
                    End Using
                End Using

            Case 6 ' Total Paiements
                Dim totalPaiements As Double = Val(s)
                Dim s6 As String = If(totalPaiements <> 0, totalPaiements.ToString("#,##0"), "0")
                ' Déterminer le statut NON PAYE via la colonne 13
                Dim isNonPaye As Boolean = False
                ' isNonPaye is only evaluated when the grid has more than 13 columns; with fewer
                ' columns it stays False and the total is never shown in red.
                If Me.FlexCaisse.Cols > 13 Then
                    ' Column 13 holds Soins.modif; a line with no agent (column 10) is not cashed,
                    ' as CaisseInfos counts it.
                    isNonPaye = (Me.FlexCaisse.TextMatrix(e.Row, 10).Trim() = "")
                End If
                ' Lecture de la source de paiement depuis la colonne 14 (Paye)
                Dim payeCode As Integer = 0
                If Me.FlexCaisse.Cols > 14 Then
                    ' Val followed by CInt turns an empty or non-numeric cell into 0, which draws
                    ' no badge. Code 1 draws the CIB badge and 2 the CHQ badge; any other value
                    ' draws none.
                    payeCode = CInt(Val(Me.FlexCaisse.TextMatrix(e.Row, 14)))
                End If
                ' Red for a non-cashed line takes priority over everything else. Otherwise a
                ' positive total is green, and zero or negative totals are grey.
                Dim couleurTotal As Color = If(isNonPaye, Color.FromArgb(225, 29, 72), If(totalPaiements > 0, Color.FromArgb(16, 120, 60), Color.FromArgb(148, 163, 184)))
                ' Dessiner les badges de source de paiement AVANT le montant
                If payeCode = 1 AndAlso e.Bounds.Width > 60 AndAlso e.Bounds.Height >= 20 Then
                    ' The 18 px badge is centred vertically with integer division: a 24 px row
                    ' gives a top offset of (24-18)\2 = 3. Badges are only drawn when the cell is
                    ' wider than 60 px and at least 20 px high.
                    Dim badgeRect As New Rectangle(e.Bounds.Left + 4, e.Bounds.Top + (e.Bounds.Height - 18) \ 2, 36, 18)
                    Using bgBrush As New SolidBrush(Color.FromArgb(224, 242, 254))
                        g.FillRectangle(bgBrush, badgeRect)
                    End Using
                    Using bgPen As New Pen(Color.FromArgb(186, 230, 253), 1)
                        g.DrawRectangle(bgPen, badgeRect)
                    End Using
                    Using badgeFont As New Font("Segoe UI", 7.5F, FontStyle.Bold)
                        Using badgeTextBrush As New SolidBrush(Color.FromArgb(2, 132, 199))
                            Dim sfBadge As New StringFormat()
                            sfBadge.Alignment = StringAlignment.Center
                            sfBadge.LineAlignment = StringAlignment.Center
                            g.DrawString("CIB", badgeFont, badgeTextBrush, badgeRect, sfBadge)
                        End Using
                    End Using
                ElseIf payeCode = 2 AndAlso e.Bounds.Width > 60 AndAlso e.Bounds.Height >= 20 Then
                    ' The CHQ badge uses the same placement as CIB but is 38 px wide instead of
                    ' 36, with amber rather than blue colours.
                    Dim badgeRect As New Rectangle(e.Bounds.Left + 4, e.Bounds.Top + (e.Bounds.Height - 18) \ 2, 38, 18)
                    Using bgBrush As New SolidBrush(Color.FromArgb(254, 243, 199))
                        g.FillRectangle(bgBrush, badgeRect)
                    End Using
                    Using bgPen As New Pen(Color.FromArgb(253, 230, 138), 1)
                        g.DrawRectangle(bgPen, badgeRect)
                    End Using
                    Using badgeFont As New Font("Segoe UI", 7.5F, FontStyle.Bold)
                        Using badgeTextBrush As New SolidBrush(Color.FromArgb(180, 83, 9))
                            Dim sfBadge As New StringFormat()
                            sfBadge.Alignment = StringAlignment.Center
                            sfBadge.LineAlignment = StringAlignment.Center
                            g.DrawString("CHQ", badgeFont, badgeTextBrush, badgeRect, sfBadge)
                        End Using
                    End Using
                End If
                ' The amount is drawn after the badge so it stays on top, right-aligned while the
                ' badge sits at the left edge.
                Using f As New Font("Segoe UI", 9.5F, FontStyle.Bold)
                    Using b As New SolidBrush(couleurTotal)
                        Dim sf As New StringFormat()
                        sf.Alignment = StringAlignment.Far
                        sf.LineAlignment = StringAlignment.Center
                        Dim r As New RectangleF(e.Bounds.Left + 4, e.Bounds.Top, Math.Max(0, e.Bounds.Width - 12), e.Bounds.Height)
                        g.DrawString(s6, f, b, r, sf)
                    End Using
                End Using

            Case 7 ' Reste à payer
                Dim resteAPayer As Double = Val(s)
                ' Three cases are handled: a positive balance gets a pink rounded badge, exactly
                ' zero shows a green "0", and a negative balance (overpaid) shows amber text.
                If resteAPayer > 0 Then
                    Dim s7 As String = resteAPayer.ToString("#,##0")
                    ' The badge width is capped at 68 px and kept 12 px narrower than the cell. A
                    ' 100 px cell gives 68, a 40 px cell gives 28 (badge drawn), and a 30 px cell
                    ' gives 18, which is under 24 and falls back to plain text.
                    Dim badgeW As Integer = Math.Min(e.Bounds.Width - 12, 68)
                    If badgeW >= 24 AndAlso e.Bounds.Height >= 20 Then
                        ' The badge is anchored 6 px from the cell's right edge, and its 22 px
                        ' height is centred the same way as the payment badges.
                        Dim badgeRect As New Rectangle(e.Bounds.Right - badgeW - 6, e.Bounds.Top + (e.Bounds.Height - 22) \ 2, badgeW, 22)
                        ' The Using block disposes the path after filling and outlining. The fill
                        ' and border are skipped if the path has no points, but the amount is
                        ' still drawn centred in badgeRect.
                        Using path As GraphicsPath = GetRoundedPath(badgeRect, 6)
                            If path.PointCount > 0 Then
                                Using bgBrush As New SolidBrush(Color.FromArgb(254, 242, 242))
                                    g.FillPath(bgBrush, path)
                                End Using
                                Using bgPen As New Pen(Color.FromArgb(254, 205, 211), 1)
                                    g.DrawPath(bgPen, path)
                                End Using
                            End If
                        End Using
                        Using f As New Font("Segoe UI", 8.5F, FontStyle.Bold)
                            Using b As New SolidBrush(Color.FromArgb(225, 29, 72))
                                Dim sf As New StringFormat()
                                sf.Alignment = StringAlignment.Center
                                sf.LineAlignment = StringAlignment.Center
                                ' The amount is centred inside the badge rectangle itself rather
                                ' than in the cell, so it follows the badge when the column is
                                ' resized.
                                g.DrawString(s7, f, b, badgeRect, sf)
                            End Using
                        End Using
                    Else
                        ' Cellule trop étroite : affichage en texte simple aligné à droite
                        Using f As New Font("Segoe UI", 8.5F, FontStyle.Bold)
                            Using b As New SolidBrush(Color.FromArgb(225, 29, 72))
                                Dim sf As New StringFormat()
                                sf.Alignment = StringAlignment.Far
                                sf.LineAlignment = StringAlignment.Center
                                Dim r As New RectangleF(e.Bounds.Left + 4, e.Bounds.Top, Math.Max(0, e.Bounds.Width - 12), e.Bounds.Height)
                                g.DrawString(s7, f, b, r, sf)
                            End Using
                        End Using
                    End If
                ElseIf resteAPayer = 0 Then
                    ' Soldé : afficher 0 en vert
                    Using f As New Font("Segoe UI", 8.5F, FontStyle.Bold)
                        ' Green marks a settled line; the literal "0" is drawn instead of
                        ' formatting the value.
                        Using b As New SolidBrush(Color.FromArgb(22, 163, 74))
                            Dim sf As New StringFormat()
                            sf.Alignment = StringAlignment.Far
                            sf.LineAlignment = StringAlignment.Center
                            Dim r As New RectangleF(e.Bounds.Left + 4, e.Bounds.Top, Math.Max(0, e.Bounds.Width - 12), e.Bounds.Height)
                            g.DrawString("0", f, b, r, sf)
                        End Using
                    End Using
                Else
                    ' < 0 : trop-perçu
                    Dim s7 As String = resteAPayer.ToString("#,##0")
                    ' Negative values keep their minus sign through the "#,##0" format; for
                    ' example, -1200 renders as "-1,200" with a comma separator.
                    Using f As New Font("Segoe UI", 8.5F, FontStyle.Bold)
                        Using b As New SolidBrush(Color.FromArgb(217, 119, 6))
                            Dim sf As New StringFormat()
                            sf.Alignment = StringAlignment.Far
                            sf.LineAlignment = StringAlignment.Center
                            Dim r As New RectangleF(e.Bounds.Left + 4, e.Bounds.Top, Math.Max(0, e.Bounds.Width - 12), e.Bounds.Height)
                            g.DrawString(s7, f, b, r, sf)
                        End Using
                    End Using
                End If

            Case 8 ' Reste à payer Global
                ' Only a positive global balance is emphasised, in bold dark red. Zero and
                ' negative values share the same grey, regular-weight style.
                Dim sg As Double = Val(s)
                Dim sg_s As String = If(sg <> 0, sg.ToString("#,##0"), "0")
                Dim cg As Color = If(sg > 0, Color.FromArgb(185, 28, 28), Color.FromArgb(148, 163, 184))
                ' The font style is chosen per value, so positive and non-positive rows in this
                ' column differ in both colour and weight.
                Using f As New Font("Segoe UI", 9.0F, If(sg > 0, FontStyle.Bold, FontStyle.Regular))
                    Using b As New SolidBrush(cg)
                        Dim sf As New StringFormat()
                        sf.Alignment = StringAlignment.Far
                        sf.LineAlignment = StringAlignment.Center
                        Dim r As New RectangleF(e.Bounds.Left + 4, e.Bounds.Top, Math.Max(0, e.Bounds.Width - 12), e.Bounds.Height)
                        g.DrawString(sg_s, f, b, r, sf)
                    End Using
                End Using

            Case 9 ' Type
                ' The type is centred with only 2 px of side margin and no trimming, so long
                ' values are clipped by the rectangle instead of getting an ellipsis.
                Dim s9 As String = s.Trim()
                Using f As New Font("Segoe UI", 9.0F, FontStyle.Regular)
                    Using b As New SolidBrush(Color.FromArgb(100, 116, 139))
                        Dim sf As New StringFormat()
                        sf.Alignment = StringAlignment.Center
                        sf.LineAlignment = StringAlignment.Center
                        Dim r As New RectangleF(e.Bounds.Left + 2, e.Bounds.Top, Math.Max(0, e.Bounds.Width - 4), e.Bounds.Height)
                        g.DrawString(s9, f, b, r, sf)
                    End Using
                End Using

            Case 10 ' Motif
                Dim s10 As String = s.Trim()
                Using f As New Font("Segoe UI", 8.5F, FontStyle.Regular)
                    Using b As New SolidBrush(Color.FromArgb(71, 85, 105))
                        Dim sf As New StringFormat()
                        sf.Alignment = StringAlignment.Near
                        sf.LineAlignment = StringAlignment.Center
                        sf.Trimming = StringTrimming.EllipsisCharacter
                        ' The ellipsis trimming and 6 px side margins keep long reasons on one
                        ' line inside the cell.
                        Dim r As New RectangleF(e.Bounds.Left + 6, e.Bounds.Top, Math.Max(0, e.Bounds.Width - 12), e.Bounds.Height)
                        g.DrawString(s10, f, b, r, sf)
                    End Using
                End Using

            ' Column 0 and any column past 10 land here. Their text is drawn as stored, with no
            ' trimming, no ellipsis and no number formatting.
            Case Else
                Using f As New Font("Segoe UI", 9.0F, FontStyle.Regular)
                    Using b As New SolidBrush(Color.FromArgb(71, 85, 105))
                        Dim sf As New StringFormat()
                        sf.Alignment = StringAlignment.Near
                        sf.LineAlignment = StringAlignment.Center
                        Dim r As New RectangleF(e.Bounds.Left + 6, e.Bounds.Top, Math.Max(0, e.Bounds.Width - 12), e.Bounds.Height)
                        g.DrawString(s, f, b, r, sf)
                    End Using
                End Using
        End Select
    End Sub

    ' Mode V2
    Private Sub DrawCellModeV2(g As Graphics, e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs, isSelected As Boolean)
        ' In this mode only column 2 is treated as a number; every other column, including column
        ' 0 in bold, is drawn as plain left-aligned text.
        Dim s As String = Me.FlexCaisse.TextMatrix(e.Row, e.Col)

        If e.Col = 2 Then
            Dim valeur As Double = Val(s)
            ' Unlike V1, zero is not special-cased, so an empty or non-numeric cell shows "0" in
            ' blue.
            Dim s2 As String = valeur.ToString("#,##0")
            Using f As New Font("Segoe UI", 9.5F, FontStyle.Bold)
                Using b As New SolidBrush(Color.FromArgb(2, 132, 199))
                    Dim sf As New StringFormat()
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Center
                    Dim r As New RectangleF(e.Bounds.Left + 4, e.Bounds.Top, Math.Max(0, e.Bounds.Width - 16), e.Bounds.Height)
                    g.DrawString(s2, f, b, r, sf)
                End Using
            End Using
            Return
        End If

        Dim fontSize As Single = 9.5F
        ' Only column 0 is bold, and all columns other than 2 share the same dark text colour and
        ' 12 px left indent.
        Dim fStyle As FontStyle = If(e.Col = 0, FontStyle.Bold, FontStyle.Regular)
        Dim textColor As Color = Color.FromArgb(15, 23, 42)
        Using f As New Font("Segoe UI", fontSize, fStyle)
            Using b As New SolidBrush(textColor)
                Dim sf As New StringFormat()
                sf.Alignment = StringAlignment.Near
                sf.LineAlignment = StringAlignment.Center
                Dim r As New RectangleF(e.Bounds.Left + 12, e.Bounds.Top, Math.Max(0, e.Bounds.Width - 20), e.Bounds.Height)
                g.DrawString(s, f, b, r, sf)
            End Using
        End Using
    End Sub

    ' Mode V3
    Private Sub DrawCellModeV3(g As Graphics, e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs, isSelected As Boolean)
        ' In this mode column 0 is a text label and every other column is read as a number.
        Dim s As String = Me.FlexCaisse.TextMatrix(e.Row, e.Col)
        If e.Col = 0 Then
            Using f As New Font("Segoe UI", 9.5F, FontStyle.Bold)
                Using b As New SolidBrush(Color.FromArgb(15, 23, 42))
                    Dim sf As New StringFormat()
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Center
                    Dim r As New RectangleF(e.Bounds.Left + 12, e.Bounds.Top, Math.Max(0, e.Bounds.Width - 20), e.Bounds.Height)
                    g.DrawString(s, f, b, r, sf)
                End Using
            End Using
            Return
        End If

        Dim valeur As Double = Val(s)
        ' Zero, empty and non-numeric cells all show "-". For example, "1500" renders as 1,500
        ' with a comma separator, and "" renders as "-".
        Dim s2 As String = If(valeur <> 0, valeur.ToString("#,##0"), "-")
        ' The highlighted total column is always the grid's last column, so adding or removing
        ' columns changes which one is drawn bold blue.
        Dim isTotal As Boolean = (e.Col = Me.FlexCaisse.Cols - 1)
        Dim textColor As Color = If(isTotal, Color.FromArgb(2, 132, 199), Color.FromArgb(51, 65, 85))
        Dim fontSize As Single = 9.0F
        Dim fStyle As FontStyle = If(isTotal, FontStyle.Bold, FontStyle.Regular)

        Using f As New Font("Segoe UI", fontSize, fStyle)
            Using b As New SolidBrush(textColor)
                Dim sf As New StringFormat()
                sf.Alignment = StringAlignment.Far
                sf.LineAlignment = StringAlignment.Center
                ' All numeric columns in this mode share right alignment with a 4 px left and 8 px
                ' right margin, clamped to a non-negative width.
                Dim r As New RectangleF(e.Bounds.Left + 4, e.Bounds.Top, Math.Max(0, e.Bounds.Width - 12), e.Bounds.Height)
                g.DrawString(s2, f, b, r, sf)
            End Using
        End Using
    End Sub


#End Region

End Class
