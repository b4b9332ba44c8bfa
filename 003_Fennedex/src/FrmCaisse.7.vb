' Drives the cash-register window. LoadCaisse queries treatment payments for the date in
' TxtCaisse1 and binds one of three views to FlexCaisse, chosen by whichever of MenuV1, MenuV2 or
' MenuV3 is checked. F5 and the doctor reassignment call it again to refresh the grid.
' GetTooltipTextForRow builds a multi-line history of one treatment series, and Enter on a row of
' the detailed view opens that patient in FrmPat. The rest lays out the three cards PX3, PX4 and
' PX5 on resize and paints each one with a rounded grey border from GetRoundedPath and a coloured
' top stripe.
Imports System.Data.SqlClient

Partial Public Class FrmCaisse
    Inherits Form

    ''' <summary>
    ''' Lists every non-deleted soins row that shares num0 = N and codep = Pat, oldest first. Each
    ''' row adds its date as dd/MM/yyyy, then tab-indented lines for the treatment, the step
    ''' (skipped when empty), the payment and the doctor. The text is returned only when two or more
    ''' rows match. With zero or one row, or on any exception, the result is "".
    ''' </summary>
    Public Function GetTooltipTextForRow(N, Pat) As String
        Try
            Dim i As Integer = 0
            Dim Note = "Détail du soin : "
            ' Both values are bound as parameters, so quotes in N or Pat need no escaping here.
            SSQL = "SELECT dates, trt, step, vers, med FROM soins WHERE soins.num0 = @num0 " &
                "AND soins.codep = @codep AND soins.del = 0 ORDER BY dates"
            Using cnSoins As New SqlConnection(DataSRC)
                Using command As New SqlCommand(SSQL, cnSoins)
                    command.Parameters.AddWithValue("@num0", N)
                    command.Parameters.AddWithValue("@codep", Pat)
                    cnSoins.Open()
                    Using reader As SqlDataReader = command.ExecuteReader()
                        While reader.Read
                            i = i + 1
                            Dim D As Date = Convert.ToDateTime(reader(0))
                            Dim Soin = reader(1).ToString
                            Dim Step1 = reader(2).ToString
                            Dim Vers = reader(3).ToString
                            Dim Medecin = reader(4).ToString
                            Note = Note & vbCrLf & D.ToString("dd/MM/yyyy")
                            Note = Note & vbCrLf & vbTab & Soin
                            If Not String.IsNullOrEmpty(Step1) Then
                                Note = Note & vbCrLf & vbTab & Step1
                            End If
                            Note = Note & vbCrLf & vbTab & "Versement : " & Vers
                            Note = Note & vbCrLf & vbTab & "Médecin :     " & Medecin
                        End While
                    End Using
                End Using
            End Using
            ' i counts the rows read, so a series with a single visit yields no text even though
            ' Note was filled.
            If i > 1 Then
                Return Note
            End If
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Sub MenuCfgDATA_Click(sender As Object, e As EventArgs) Handles MenuCfgDATA.Click
        SendData()
    End Sub

    Private Sub ConfigurationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfigurationToolStripMenuItem.Click
        FrmMiniCFG.ShowDialog()
    End Sub

    Private Sub MenuCFGPrinters_Click(sender As Object, e As EventArgs) Handles MenuCFGPrinters.Click
        FrmMiniCFG.ShowDialog()
    End Sub
    Private Sub OpsTK_Click(sender As Object, e As EventArgs) Handles OpsTK.Click
        ' The second = is a comparison, so the right side is True when the item was unchecked. The
        ' line therefore flips the check state, and the new state is saved to the local INI under
        ' section Print, key BV.
        OpsTK.Checked = OpsTK.Checked = False
        WriteINI(LocalINI, "Print", "BV", OpsTK.Checked)
    End Sub

    Private Sub CopierToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopierToolStripMenuItem.Click
        ' Copies the text of the grid cell that currently has the focus.
        Clipboard.SetText(FlexCaisse.TextMatrix(FlexCaisse.Row, FlexCaisse.Col))
    End Sub

    Private Sub CmdDec_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub FrmCaisse_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Card widths depend on FL2's client width, so they are recomputed on every resize of the
        ' form.
        AjusterLargeurPX1()
    End Sub

    ''' <summary>
    ''' Splits FL2's width among PX3, PX4 and PX5 in a 44/28/28 ratio. Two 14-pixel right margins
    ''' and 4 pixels of padding are taken off first. Example: a width of 1000 gives content 968, so
    ''' PX3 = CInt(425.92) = 426, PX4 = CInt(271.04) = 271, and PX5 = 968 - 426 - 271 = 271.
    ''' </summary>
    Private Sub AjusterLargeurPX1()
        Try
            ' Largeur interne du FlowLayoutPanel
            Dim availableWidth As Integer = FL2.ClientSize.Width

            ' Below these thresholds the cards keep their current sizes. For example, content of
            ' 300 or less leaves everything untouched.
            If availableWidth > 100 Then
                ' Même gap pour toutes les cartes (y compris derrière PX3)
                Dim gap As Integer = 14

                ' Enlever les marges de droite PX3/PX4/PX5 (avec gap = 14 + PX3 14 + PX4 14)
                ' Et 2*2 de padding potentiel du FlowLayoutPanel
                Dim contentWidth As Integer = availableWidth - (gap * 2) - 4

                If contentWidth > 300 Then
                    ' Répartition : PX3 44%, PX4 28%, PX5 28%
                    Dim px3Width As Integer = CInt(contentWidth * 0.44)
                    Dim px4Width As Integer = CInt(contentWidth * 0.28)
                    ' PX5 takes the remainder rather than its own 28%, so rounding never leaves
                    ' the three widths short of or over contentWidth.
                    Dim px5Width As Integer = contentWidth - px3Width - px4Width

                    ' The minimums of 260/180/180 win on narrow panels. The cards can then add up
                    ' to more than FL2's width, and the FlowLayoutPanel may wrap them.
                    PX3.Width = Math.Max(260, px3Width)
                    PX3.Margin = New Padding(0, 0, gap, 0)

                    PX4.Width = Math.Max(180, px4Width)
                    PX4.Margin = New Padding(0, 0, gap, 0)

                    PX5.Width = Math.Max(180, px5Width)
                    PX5.Margin = New Padding(0)

                    ' Repositionner PassV en haut à droite de PX3 (bordure haute bleue inchangée)
                    PassV.Left = PX3.Width - PassV.Width - 16
                End If
            End If
        Catch ex As Exception
            ' Silently handle any errors
        End Try
    End Sub

    Private Sub BtnFermer_Click(sender As Object, e As EventArgs) Handles BtnFermer.Click
        Close()
    End Sub

    Private Sub FrmCaisse_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Close()
            e.Handled = True
        ElseIf e.KeyCode = Keys.F5 Then
            ' F5 rebuilds the grid for whichever view is currently checked.
            LoadCaisse()
            e.Handled = True
        ElseIf e.KeyCode = Keys.Enter AndAlso FlexCaisse.Focused AndAlso FlexCaisse.Row >= 1 AndAlso MenuV1.Checked Then
            ' Column 11 is read as the patient code. In the MenuV1 select list, position 11
            ' counted from zero is Soins.codep.
            Dim N0Pat As String = FlexCaisse.TextMatrix(FlexCaisse.Row, 11).Trim()

            If N0Pat <> "" Then
                ' CInt throws if the cell holds non-numeric text. Only an empty cell is filtered
                ' out above.
                FrmPat.NPAT = CInt(N0Pat)
                ' NPAT is set before LoadDosPat so the patient file loads for this row. FrmRDV is
                ' closed and this form closes last, once FrmPat is shown and enabled.
                FrmRDV.Close()
                FrmPat.Show()
                FrmPat.Enabled = True
                FrmPat.TimeOpen = DateTime.Now
                FrmPat.LoadDosPat()
                Close()
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' DoubleBuffered is protected on Control, so it is set through reflection with the NonPublic
    ''' binding flag. This lets the double buffering be switched on for controls this form does not
    ''' subclass.
    ''' </summary>
    Private Sub EnableDoubleBuffering(ByVal ctrl As Control)
        Try
            Dim pi As Reflection.PropertyInfo = GetType(Control).GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If pi IsNot Nothing Then
                pi.SetValue(ctrl, True, Nothing)
            End If
        Catch ex As Exception
            ' Ignore reflection errors
        End Try
    End Sub

    ''' <summary>
    ''' Builds a closed outline with quarter-circle corners of the given radius. Each Paint handler
    ''' uses it for its border.
    ''' </summary>
    Private Function GetRoundedPath(rect As Rectangle, radius As Integer) As Drawing2D.GraphicsPath
        ' C414 — Gestion des cas limites pour éviter les bordures grises
        Dim path As New Drawing2D.GraphicsPath()

        ' Éviter les rectangles de taille nulle ou négative
        If rect.Width <= 0 OrElse rect.Height <= 0 Then
            ' A zero or negative size returns an empty path. The Paint handlers check PointCount >
            ' 0 and draw nothing in that case.
            Return path
        End If

        ' Si le rayon est 0 ou négatif, retourner un rectangle normal
        If radius <= 0 Then
            path.AddRectangle(rect)
            Return path
        End If

        ' The diameter is capped at the smaller side. Example: a 100x20 rectangle with radius 15
        ' gives a diameter of 30, clamped to 20, so the short edges become full semicircles.
        Dim diameter As Integer = radius * 2

        ' S'assurer que le diamètre ne dépasse pas les dimensions du rectangle
        If diameter > rect.Width Then diameter = rect.Width
        If diameter > rect.Height Then diameter = rect.Height

        ' Si le diamètre est trop petit ou nul, retourner un rectangle normal
        If diameter <= 0 Then
            path.AddRectangle(rect)
            Return path
        End If

        ' Créer le chemin arrondi avec gestion d'erreur
        Try
            ' Coin supérieur gauche
            path.AddArc(rect.X, rect.Y, diameter, diameter, 180, 90)
            ' Coin supérieur droit
            path.AddArc(rect.Right - diameter, rect.Y, diameter, diameter, 270, 90)
            ' Coin inférieur droit
            path.AddArc(rect.Right - diameter, rect.Bottom - diameter, diameter, diameter, 0, 90)
            ' Coin inférieur gauche
            path.AddArc(rect.X, rect.Bottom - diameter, diameter, diameter, 90, 90)
            ' The four arcs run clockwise from the top-left corner (180°, 270°, 0°, 90°).
            ' CloseFigure then adds the final left edge. Each straight edge comes from the
            ' implicit line between consecutive arcs.
            path.CloseFigure()
        Catch ex As Exception
            ' En cas d'erreur, retourner un rectangle normal pour éviter les bordures grises
            path.Reset()
            ' On failure the partial arcs are cleared, and the plain rectangle is used so the
            ' border still draws.
            path.AddRectangle(rect)
        End Try

        Return path
    End Function

    Private Sub PnlFilterCard_Paint(sender As Object, e As PaintEventArgs) Handles PnlFilterCard.Paint
        ' C414 — Guard-paint : éviter les opérations graphiques avec des dimensions trop petites
        If PnlFilterCard.Width <= 2 OrElse PnlFilterCard.Height <= 2 Then
            ' Panels two pixels or smaller are skipped entirely.
            Return
        End If

        Try
            Dim g = e.Graphics
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            ' Width - 1 and Height - 1 keep the one-pixel pen inside the client area. Without this
            ' the right and bottom edges would be clipped.
            Dim rect As New Rectangle(0, 0, PnlFilterCard.Width - 1, PnlFilterCard.Height - 1)
            Using path = GetRoundedPath(rect, 8)
                ' Guard-paint : ne dessiner que si le path est valide
                If path.PointCount > 0 Then
                    ' Bordure gris clair personnalisée
                    Using pen As New Pen(Color.FromArgb(226, 232, 240), 1)
                        g.DrawPath(pen, path)
                    End Using
                End If
            End Using
        Catch ex As Exception
            ' Silently handle any painting errors
        End Try
    End Sub

    Private Sub PnlGridContainer_Paint(sender As Object, e As PaintEventArgs) Handles PnlGridContainer.Paint
        ' C414 — Guard-paint : éviter les opérations graphiques avec des dimensions trop petites
        If PnlGridContainer.Width <= 2 OrElse PnlGridContainer.Height <= 2 Then
            Return
        End If

        Try
            Dim g = e.Graphics
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            Dim rect As New Rectangle(0, 0, PnlGridContainer.Width - 1, PnlGridContainer.Height - 1)
            Using path = GetRoundedPath(rect, 8)
                ' Guard-paint : ne dessiner que si le path est valide
                If path.PointCount > 0 Then
                    ' Bordure grise similaire à PnlPatient
                    Using pen As New Pen(Color.FromArgb(226, 232, 240), 1)
                        g.DrawPath(pen, path)
                    End Using
                End If
            End Using
        Catch ex As Exception
            ' Silently handle any painting errors
        End Try
    End Sub

    Private Sub PX3_Paint(sender As Object, e As PaintEventArgs) Handles PX3.Paint
        ' C414 — Guard-paint : éviter les opérations graphiques avec des dimensions trop petites
        If PX3.Width <= 2 OrElse PX3.Height <= 2 Then
            Return
        End If

        Try
            Dim g = e.Graphics
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            Dim rect As New Rectangle(0, 0, PX3.Width - 1, PX3.Height - 1)
            Using path = GetRoundedPath(rect, 8)
                ' Guard-paint : ne dessiner que si le path est valide
                If path.PointCount > 0 Then
                    ' 1) Bordure grise standard sur tout le pourtour
                    Using pen As New Pen(Color.FromArgb(226, 232, 240), 1)
                        g.DrawPath(pen, path)
                    End Using
                End If
            End Using

            ' 2) Liseré bleu ciel centré sur le bord supérieur, en surimpression
            Using topPen As New Pen(Color.FromArgb(2, 132, 199), 3)
                ' Draws a 3-pixel stripe along y = 1, inset 8 pixels from each side to clear the
                ' rounded corners. Math.Max keeps the end point at or past the start when the card
                ' is narrow.
                g.DrawLine(topPen, 8, 1, Math.Max(8, PX3.Width - 8), 1)
            End Using
        Catch ex As Exception
            ' Silently handle any painting errors
        End Try
    End Sub

    Private Sub PX4_Paint(sender As Object, e As PaintEventArgs) Handles PX4.Paint
        ' C414 — Guard-paint : éviter les opérations graphiques avec des dimensions trop petites
        If PX4.Width <= 2 OrElse PX4.Height <= 2 Then
            Return
        End If

        Try
            Dim g = e.Graphics
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            Dim rect As New Rectangle(0, 0, PX4.Width - 1, PX4.Height - 1)
            Using path = GetRoundedPath(rect, 8)
                ' Guard-paint : ne dessiner que si le path est valide
                If path.PointCount > 0 Then
                    ' 1) Bordure grise standard sur tout le pourtour
                    Using pen As New Pen(Color.FromArgb(226, 232, 240), 1)
                        g.DrawPath(pen, path)
                    End Using
                End If
            End Using

            ' 2) Liseré vert centré sur le bord supérieur, en surimpression
            Using topPen As New Pen(Color.FromArgb(16, 185, 129), 3)
                ' Same inset stripe as PX3, drawn in green.
                g.DrawLine(topPen, 8, 1, Math.Max(8, PX4.Width - 8), 1)
            End Using
        Catch ex As Exception
            ' Silently handle any painting errors
        End Try
    End Sub

    Private Sub PX5_Paint(sender As Object, e As PaintEventArgs) Handles PX5.Paint
        ' C414 — Guard-paint : éviter les opérations graphiques avec des dimensions trop petites
        If PX5.Width <= 2 OrElse PX5.Height <= 2 Then
            Return
        End If

        Try
            Dim g = e.Graphics
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            Dim rect As New Rectangle(0, 0, PX5.Width - 1, PX5.Height - 1)
            Using path = GetRoundedPath(rect, 8)
                ' Guard-paint : ne dessiner que si le path est valide
                If path.PointCount > 0 Then
                    ' 1) Bordure grise standard sur tout le pourtour
                    Using pen As New Pen(Color.FromArgb(226, 232, 240), 1)
                        g.DrawPath(pen, path)
                    End Using
                End If
            End Using

            ' 2) Liseré rouge si restant dû (positif) sinon gris
            Dim solde As Double = Val(TxtCaisse6.Text)
            Dim accent As Color = If(solde > 0, Color.FromArgb(244, 63, 94), Color.FromArgb(203, 213, 225))
            Using topPen As New Pen(accent, 3)
                ' The colour is chosen at paint time, so the stripe follows TxtCaisse6 only when
                ' PX5 is repainted.
                g.DrawLine(topPen, 8, 1, Math.Max(8, PX5.Width - 8), 1)
            End Using
        Catch ex As Exception
            ' Silently handle any painting errors
        End Try
    End Sub

    Private Sub PassV_Click(sender As Object, e As EventArgs) Handles PassV.Click
    End Sub

    Private Sub LblInfosSoin_Click(sender As Object, e As EventArgs) Handles LblInfosSoin.Click

    End Sub

    ''' <summary>
    ''' Rebuilds FlexCaisse for the date in TxtCaisse1. Each checked view menu runs its own query
    ''' and sets the DataSource, so if several were checked the last one wins. Afterwards the totals
    ''' are masked or restored by user type, and SendCash is awaited when IdClinic is non-zero.
    ''' </summary>
    Public Async Sub LoadCaisse()
        Dim DCaisse As Date
        DCaisse = TxtCaisse1.Value
        Dim SQLCaisse As Object
        If MenuV1.Checked = True Then
            ' The detailed view resets TtlCaisse before reloading. It selects one row per
            ' non-deleted treatment on the date, and the patient name gets " - Groupe" appended
            ' when a group is set.
            TtlCaisse = 0
            SQLCaisse = "SELECT Soins.num,
           CASE 
                WHEN Patient.Groupe IS NOT NULL AND Patient.Groupe <> '' 
                THEN Patient.patient + ' - ' + Patient.Groupe
                ELSE Patient.patient
           END AS patient,
           Soins.trt, 
           Soins.step, 
           Soins.med,
           CoutVersReste.total, 
           Soins.vers,
           CoutVersReste.Reste, 
           SaldePat.Totelrest, 
           CONVERT(VARCHAR(5), Soins.hvers, 108) AS Expr1, 
           Soins.agent,
           Soins.codep, 
           Soins.num0,
           Soins.modif,
           Soins.oldnum
           FROM Soins 
           INNER JOIN Patient ON Soins.codep = Patient.code 
           INNER JOIN CoutVersReste ON Soins.num0 = CoutVersReste.num0 AND Soins.codep = CoutVersReste.codep 
           INNER JOIN SaldePat ON Soins.codep = SaldePat.codep
           WHERE Soins.dates = '" & DCaisse.ToString(FDT) & "' 
           AND Soins.del = 0"

            ' The doctor and agent filters are optional and combine with AND. Single quotes are
            ' doubled so a name like O'Neil stays inside the string literal.
            If Trim(TxtCaisse2.Text) <> "" Then
                SQLCaisse = SQLCaisse & " And soins.med='" & Trim(TxtCaisse2.Text).Replace("'", "''") & "'"
            End If

            If Trim(TxtCaisse3.Text) <> "" Then
                SQLCaisse = SQLCaisse & " And soins.agent='" & Trim(TxtCaisse3.Text).Replace("'", "''") & "'"
            End If

            SQLCaisse = SQLCaisse & " Order by Soins.num desc"

            ConnDT(DataSRC, SQLCaisse)
            Dim dt_adapter As New System.Data.SqlClient.SqlDataAdapter(CMD)
            ' create datatable to view the results
            Dim dt1 As New System.Data.DataTable
            dt_adapter.Fill(dt1)
            FlexCaisse.DataSource = dt1

            ' CaisseInfos and LoadLists run only for the detailed view, after its table is bound.
            CaisseInfos()
            LoadLists()
        End If
        If MenuV2.Checked = True Then
            TxtCaisse2.Text = ""
            TxtCaisse3.Text = ""
            ' The per-agent view clears both filter boxes, since it ignores them. It returns the
            ' summed payments for each agent and doctor pair on the date.
            SSQL = "SELECT        agent, med, sum(vers), dates FROM  Soins AS agent WHERE del=0
                    GROUP BY agent, med,  dates
                    HAVING  (dates = CONVERT(DATETIME, '" & DCaisse.ToString(FDT) & "', 102))
                    order by agent"
            ConnDT(DataSRC, SSQL)
            Dim dt As New System.Data.SqlClient.SqlDataAdapter(CMD)
            Dim dt4 As New System.Data.DataTable
            dt.Fill(dt4)
            FlexCaisse.DataSource = dt4
        End If
        If MenuV3.Checked = True Then
            TxtCaisse2.Text = ""
            TxtCaisse3.Text = ""
            ' The pivot view makes one column per distinct non-empty agent on the date, plus a
            ' Total column that adds them with ISNULL so a missing agent counts as 0. Each row is
            ' one doctor. If no agent has rows that day, the batch returns before the pivot query
            ' runs.
            SSQL = "DECLARE @cols NVARCHAR(MAX) = '', @colsWithTotal NVARCHAR(MAX) = '', @sql NVARCHAR(MAX) = '',
                    @D DATE = '" & DCaisse.ToString(FDT) & "';  -- Remplace par la date souhaitée
                    SELECT @cols = STRING_AGG(QUOTENAME(Agent), ',') FROM (SELECT DISTINCT Agent 
                    FROM Soins  WHERE Agent IS NOT NULL AND Agent <> '' AND dates = @D) AS AgentList;
                    IF @cols IS NULL OR LTRIM(RTRIM(@cols)) = ''
                    BEGIN PRINT 'Erreur : Aucun Agent valide trouvé pour la date spécifiée.';
                    RETURN; END
                    SELECT @colsWithTotal = STRING_AGG('ISNULL(' + QUOTENAME(Agent) + ', 0)', ' + ')
                    FROM (SELECT DISTINCT Agent 
                    FROM Soins 
                    WHERE Agent IS NOT NULL AND Agent <> '' AND dates = @D) AS AgentList;
                    SET @sql = 'SELECT Med, ' + @cols + ', ' + @colsWithTotal + ' AS Total
                    FROM (
                        SELECT Med, Agent, vers
                        FROM Soins
                        WHERE Agent IS NOT NULL AND Agent <> '''' AND dates = @D  And del=0 -- Filtrage sur la date
                    ) AS SourceTable
                    PIVOT (SUM(vers) FOR Agent IN (' + @cols + ')) AS PivotTable ORDER BY Med;';
                    EXEC sp_executesql @sql, N'@D DATE', @D;"
            ConnDT(DataSRC, SSQL)
            Dim dt As New System.Data.SqlClient.SqlDataAdapter(CMD)
            Dim dt3 As New System.Data.DataTable
            dt.Fill(dt3)
            FlexCaisse.DataSource = dt3
        End If
        FlexCaisseRef()
        ' Only user type 1 sees the totals. Everyone else gets "*** ***", and the real values are
        ' restored from each control's Tag.
        If UserType <> 1 Then
            TxtCaisse4.Text = "*** ***"
            LblInfosTTL.Text = "*** ***"
        Else
            TxtCaisse4.Text = TxtCaisse4.Tag
            LblInfosTTL.Text = LblInfosTTL.Tag
        End If
        If Val(IdClinic) <> "0" Then
            Await SendCash()
        End If
    End Sub
    ''' <summary>
    ''' Reassigns the selected treatment, whose Soins.num is in column 0, to the doctor code that
    ''' Rep returns for the clicked menu item's text. It then reloads the grid.
    ''' </summary>
    Private Async Sub MenuItemModmed_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim N As String = FlexCaisse.TextMatrix(FlexCaisse.Row, 0)
        ' Val gives 0 for an empty or non-numeric cell, so header or blank rows are ignored.
        If Val(N.ToString) = 0 Then Exit Sub
        Dim code = Rep(TryCast(sender, ToolStripMenuItem).Text)
        ' A menu text that Rep cannot map returns Nothing, and no update is made.
        If code Is Nothing Then Exit Sub
        SSQL = "update Soins set med=@med where soins.num=@num"
        Dim something As SqlConnection = New SqlConnection(DataSRC)
        Using something
            Dim command As SqlCommand = New SqlCommand(SSQL, something)
            Using (command)
                command.Parameters.AddWithValue("@med", code)
                command.Parameters.AddWithValue("@num", N)
                something.Open()
                command.ExecuteNonQuery()
            End Using
        End Using
        ' Reloading reruns the query of whichever view is checked, so the grid shows the new
        ' doctor.
        LoadCaisse()
    End Sub
End Class
