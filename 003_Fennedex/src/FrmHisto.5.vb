' Lists unpaid care records, summarises prosthesis history and exports both to Excel. LoadCRD
' builds a SQL query from the date pickers, the doctor and search boxes and the checked type menu
' items. It fills FlexCRD and writes the row count and totals into text boxes. The grid's hidden
' columns then feed the row tooltip and the double-click that opens a patient file.
' CalcHistoPrtMed and CmdHistoPrintPRT run the same grouped prosthesis query over the TxtH0–TxtH3
' range, one for totals and one for an Excel workbook. A month menu sets that range and reloads
' the history, and tab access depends on UserType.
Imports System.IO
Imports ClosedXML.Excel
Imports C1.Win.C1FlexGrid.Classic

Partial Public Class FrmHisto
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills FlexCRD with care records whose remaining amount is nonzero, dated between TxtCdr0 and
    ''' TxtCdr1, then sets TxtCdr4–TxtCdr6 from the loaded rows.
    ''' </summary>
    Sub LoadCRD()

        ' Each checked type menu item becomes 1, so the product tested below is 0 as soon as any
        ' item is unchecked.
        Dim v0 As Integer = If(MenuF0.Checked, 1, 0)
        Dim v1 As Integer = If(MenuF1.Checked, 1, 0)
        Dim v2 As Integer = If(MenuF2.Checked, 1, 0)
        Dim v3 As Integer = If(MenuF3.Checked, 1, 0)
        Dim v4 As Integer = If(MenuF4.Checked, 1, 0)
        Dim v5 As Integer = If(MenuF5.Checked, 1, 0)
        Dim strFiltre As String
        Dim filters As List(Of String)
        ' Only a partial selection adds a clause. For example, with only F0 and F3 checked,
        ' strFiltre becomes " AND (soins.typess=0 OR soins.typess=3) ". With every item checked,
        ' or none, no type condition is added and all types are listed.
        If v0 * v1 * v2 * v3 * v4 * v5 = 0 Then
            strFiltre = " AND ("
            filters = New List(Of String)
            If v0 = 1 Then filters.Add("soins.typess=0")
            If v1 = 1 Then filters.Add("soins.typess=1")
            If v2 = 1 Then filters.Add("soins.typess=2")
            If v3 = 1 Then filters.Add("soins.typess=3")
            If v4 = 1 Then filters.Add("soins.typess=4")
            If v5 = 1 Then filters.Add("soins.typess=5")
            If filters.Count > 0 Then
                strFiltre &= String.Join(" OR ", filters) & ") "
            Else
                strFiltre = ""
            End If
        End If
        Dim nt1 As Integer = 0
        Dim nt2 As Integer = 0
        Dim d1 As Date = TxtCdr0.Value
        Dim d2 As Date = TxtCdr1.Value
        ' Dates are embedded as text in the FDT format, while doctor and search text go through
        ' parameters. The select order fixes the grid columns used below: 0 is codep, 7 is Reste
        ' and 11 is num0.
        SSQL = "SELECT Soins.codep, Soins.dates, Patient.patient, Patient.tel, Soins.trt, CoutVersReste.Total, CoutVersReste.TotalVers, CoutVersReste.Reste, SaldePat.Totelrest AS Solde, Soins.med, Patient.groupe, CoutVersReste.num0
                FROM Soins INNER JOIN
                Patient ON Soins.codep = Patient.code INNER JOIN
                SaldePat ON Soins.codep = SaldePat.codep LEFT OUTER JOIN
                TypeSoin ON Soins.typess = TypeSoin.codesoin LEFT OUTER JOIN
                CoutVersReste ON Soins.num = CoutVersReste.num0 AND Soins.codep = CoutVersReste.codep
                Where Soins.dates>='" & d1.ToString(FDT) & "' And  Soins.dates<='" & d2.ToString(FDT) & "' and soins.del=0  and CoutVersReste.Reste <>0"
        If Trim(TxtCdr2.Text) <> "" Then SSQL &= " And Soins.med=@med "
        ' The same @search value is matched against both the patient name and the treatment, so
        ' one parameter serves both LIKE clauses.
        If Trim(TxtCdr3.Text) <> "" Then SSQL &= " And (Patient.patient LIKE '%' + @search + '%' OR Soins.trt LIKE '%' + @search + '%')"
        ' The type clause starts with AND, so it must come after the WHERE conditions and before
        ' ORDER BY.
        SSQL &= strFiltre
        SSQL &= " Order by Soins.dates"


        With FlexCRD
            Dim dt As New DataTable()
            Using connex As New SqlClient.SqlConnection(DataSRC)
                Using cmdCrd As New SqlClient.SqlCommand(SSQL, connex)
                    ' Parameters are added under the same Trim tests that added their placeholders
                    ' to SSQL, so each placeholder gets exactly one value.
                    If Trim(TxtCdr2.Text) <> "" Then
                        cmdCrd.Parameters.Add("@med", SqlDbType.VarChar).Value = TxtCdr2.Text
                    End If
                    If Trim(TxtCdr3.Text) <> "" Then
                        cmdCrd.Parameters.Add("@search", SqlDbType.VarChar).Value = TxtCdr3.Text
                    End If
                    connex.Open()
                    Using da As New SqlClient.SqlDataAdapter(cmdCrd)
                        da.Fill(dt)
                    End Using
                End Using
            End Using
            ' Binding the table makes row 0 the header row, so data rows start at 1 and grid
            ' column i matches DataTable column i.
            .DataSource = dt
            ' Column 0 holds the patient code. It stays in the grid for the double-click handler
            ' and the tooltip but is hidden from view.
            .ColHidden(0) = True
            .TextMatrix(0, 1) = "Date" : .ColWidth(1) = .Width * 0.08 : .ColAlignment(1) = AlignmentSettings.flexAlignCenterBottom
            .TextMatrix(0, 2) = "Patient" : .ColWidth(2) = .Width * 0.16
            .TextMatrix(0, 3) = "Tél" : .ColWidth(3) = .Width * 0.1
            .TextMatrix(0, 4) = "Soin" : .ColWidth(4) = .Width * 0.16
            .TextMatrix(0, 5) = "Coût total" : .ColWidth(5) = .Width * 0.08 : .ColAlignment(5) = AlignmentSettings.flexAlignRightCenter
            .TextMatrix(0, 6) = "Versement total" : .ColWidth(6) = .Width * 0.08 : .ColAlignment(6) = AlignmentSettings.flexAlignRightCenter
            .TextMatrix(0, 7) = "Reste" : .ColWidth(7) = .Width * 0.08 : .ColAlignment(7) = AlignmentSettings.flexAlignRightCenter
            .TextMatrix(0, 8) = "Solde" : .ColWidth(8) = .Width * 0.08 : .ColAlignment(8) = AlignmentSettings.flexAlignRightCenter
            .TextMatrix(0, 9) = "Médecin" : .ColWidth(9) = .Width * 0.1
            .TextMatrix(0, 10) = "Groupe" : .ColWidth(10) = .Width * 0.1
            ' Column 11 (num0) gets no header text or width, but FixedAlignment is still set for
            ' every column from 1 up.
            For i As Integer = 1 To .Cols - 1
                .FixedAlignment(i) = AlignmentSettings.flexAlignCenterBottom
            Next
            ' Rows with a positive Reste add it to nt1, and any other row adds 1 to nt2. For
            ' example, Reste values 1500, 2000 and -300 give nt1 = 3500 and nt2 = 1.
            For i As Integer = 1 To .Rows - 1
                If Val(.TextMatrix(i, 7)) > 0 Then nt1 = nt1 + Val(.TextMatrix(i, 7)) Else nt2 = nt2 + 1
            Next
            ' Formats are applied after the totals loop has read the raw values with Val; "#,##"
            ' adds thousands separators.
            .ColFormat(5) = "#,##"
            .ColFormat(6) = "#,##"
            .ColFormat(7) = "#,##"
            .ColFormat(8) = "#,##"


            .Row = 0
            ' The row count excludes the header row.
            TxtCdr4.Text = .Rows - 1
            TxtCdr5.Text = Format(nt1, "#,##")
            TxtCdr6.Text = nt2
        End With

    End Sub

    ''' <summary>
    ''' Cancels tab switches by role. UserType 2 cannot open tabs 1 and 2, UserType 3 cannot open
    ''' tabs 0 and 1, and any other type may open every tab.
    ''' </summary>
    Private Sub TabHisto_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles TabHisto.Selecting
        If UserType = 2 Then
            If e.TabPage Is TabHisto.TabPages(1) Then
                e.Cancel = True
            End If
            If e.TabPage Is TabHisto.TabPages(2) Then
                e.Cancel = True
            End If
        End If
        If UserType = 3 Then
            If e.TabPage Is TabHisto.TabPages(0) Then
                e.Cancel = True
            End If
            If e.TabPage Is TabHisto.TabPages(1) Then
                e.Cancel = True
            End If
        End If
    End Sub


    Private Sub CmdImpExp_Click(sender As Object, e As EventArgs) Handles CmdImpExp.Click
        ' Only UserType 1 may export; for other users the click does nothing and shows no message.
        If UserType <> 1 Then Exit Sub
        Dim chemin As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), "Les impayés.xlsx")
        GetNextAvailableFileName(chemin)

        ' The grid itself is handed over, so the export holds whatever LoadCRD last loaded.
        Export.ExportToExcel(FlexCRD)
    End Sub

    ''' <summary>
    ''' Shows a per-row tooltip built from the record number (column 11) and the patient code
    ''' (column 0). Over the header row, or over no row, the tooltip is hidden.
    ''' </summary>
    Private Sub FlexCRD_MouseMove(sender As Object, e As MouseEventArgs) Handles FlexCRD.MouseMove
        Dim rowIndex As Integer = FlexCRD.MouseRow
        If rowIndex < 1 Then
            myToolTip.Hide(FlexCRD)
            Exit Sub
        End If

        ' Static keeps previousRow between calls, so the tooltip is rebuilt only when the mouse
        ' enters another row, not on every move.
        Static previousRow As Integer = -1

        If rowIndex <> previousRow Then
            previousRow = rowIndex
            myToolTip.Hide(FlexCRD)
            Dim tooltipText As String = GetTooltipTextForRow(FlexCRD.TextMatrix(rowIndex, 11), FlexCRD.TextMatrix(rowIndex, 0))
            ' Empty text means there is nothing to show. Otherwise the tooltip appears 10 pixels
            ' right of and below the cursor for 5000 ms.
            If tooltipText <> "" Then myToolTip.Show(tooltipText, FlexCRD, e.X + 10, e.Y + 10, 5000)
        End If
    End Sub

    Private Sub FlexCRD_MouseLeave(sender As Object, e As EventArgs) Handles FlexCRD.MouseLeave
        myToolTip.Hide(FlexCRD)
    End Sub

    ''' <summary>
    ''' Double-clicking the patient name column (2) opens that patient's file; other columns and the
    ''' header row do nothing.
    ''' </summary>
    Private Sub FlexCRD_DoubleClick(sender As Object, e As EventArgs) Handles FlexCRD.DoubleClick
        myToolTip.Hide(FlexCRD)
        With FlexCRD
            If .Row < 1 Then Exit Sub
            If .Col = 2 Then
                ' NPAT is read from hidden column 0 and set before LoadDosPat is called. CInt
                ' throws if that cell is empty.
                FrmPat.NPAT = CInt(.TextMatrix(.Row, 0))
                FrmRDV.Close()
                FrmPat.Show()
                FrmPat.Enabled = True
                FrmPat.TimeOpen = Date.Now
                FrmPat.LoadDosPat()
                ' This form is hidden rather than closed, so its grids and filters keep their
                ' state.
                Me.Hide()
                Exit Sub
            End If
        End With

    End Sub

    Private Sub CmdFiltreIMP_Click(sender As Object, e As EventArgs) Handles CmdFiltreIMP.Click
        ' The filter menu opens at the cursor's screen position; LoadCRD reads its checked items.
        MenuFiltre.Show(MousePosition.X, MousePosition.Y)

    End Sub

    ''' <summary>
    ''' Works like the unpaid grid's double-click, but in FlexHisto the name is in column 3 and the
    ''' patient code in column 10.
    ''' </summary>
    Private Sub FlexHisto_DoubleClick(sender As Object, e As EventArgs) Handles FlexHisto.DoubleClick
        myToolTip.Hide(FlexHisto)

        With FlexHisto
            If .Row < 1 Then Exit Sub
            If .Col = 3 Then
                FrmPat.NPAT = CInt(.TextMatrix(.Row, 10))
                FrmRDV.Close()
                FrmPat.Show()
                FrmPat.Enabled = True
                FrmPat.TimeOpen = Date.Now
                FrmPat.LoadDosPat()
                Me.Hide()
                Exit Sub
            End If
        End With

    End Sub

    ''' <summary>
    ''' Counts the prosthesis groups whose last payment date falls in TxtH0–TxtH3, optionally for
    ''' one doctor. It writes the count, summed costs and summed lab fees to InfosC4–InfosC6.
    ''' </summary>
    Private Sub CalcHistoPrtMed()
        Try
            Dim h1 As Date = TxtH0.Value.Date
            Dim h2 As Date = TxtH3.Value.Date
            Dim totalPrt As Double = 0
            Dim totalCout As Double = 0
            Dim totalCoutLabo As Double = 0

            ' Each result row is one patient, treatment, tooth, last-date, status and lab-fee
            ' group. MAX(cout) takes the cost once per group, while SUM(vers) adds up all
            ' payments.
            Dim cmd As String = "
        SELECT Patient.patient, 
               CONCAT(Soins.trt, ' ', Soins.dent) AS Prt, 
               MAX(Soins.cout) AS TotalCout, 
               SUM(Soins.vers) AS TotalVers, 
               LastDtVersOfPRT.LastDateVers, 
               SuivPrt.stat, 
               SuivPrt.tarif AS CoutLabo
        FROM LastDtVersOfPRT 
        INNER JOIN Soins 
            ON LastDtVersOfPRT.codep = Soins.codep 
            AND LastDtVersOfPRT.num0 = Soins.num0 
            AND LastDtVersOfPRT.trt = Soins.trt 
        LEFT JOIN SuivPrt 
            ON Soins.num0 = SuivPrt.nprt 
        LEFT JOIN Patient 
            ON Soins.codep = Patient.code 
        WHERE LastDtVersOfPRT.LastDateVers BETWEEN @D1 AND @D2 "

            If Trim(TxtHist4.Text) <> "" Then
                cmd &= " AND Soins.med = @med "
            End If

            cmd &= "
        GROUP BY Patient.patient, Soins.trt, Soins.dent,
                 LastDtVersOfPRT.LastDateVers, SuivPrt.stat, SuivPrt.tarif
        ORDER BY LastDateVers"

            ' Any reader still open in RD is closed first, because SqlClient refuses a new command
            ' on a connection with an open reader unless multiple active result sets are enabled.
            If RD IsNot Nothing AndAlso Not RD.IsClosed Then RD.Close()
            If con.State <> ConnectionState.Open Then con.Open()

            Using cmdSql As New SqlClient.SqlCommand(cmd, con)
                ' SqlDbType.Date drops the time part and BETWEEN includes both ends, so the last
                ' day counts in full.
                cmdSql.Parameters.Add("@D1", SqlDbType.Date).Value = h1
                cmdSql.Parameters.Add("@D2", SqlDbType.Date).Value = h2

                If Trim(TxtHist4.Text) <> "" Then
                    cmdSql.Parameters.Add("@med", SqlDbType.VarChar).Value = TxtHist4.Text.Trim
                End If

                Using RD2 As SqlClient.SqlDataReader = cmdSql.ExecuteReader()
                    While RD2.Read
                        totalPrt += 1

                        ' Null cost or lab fee values, for example when no SuivPrt row matches the
                        ' LEFT JOIN, are skipped so CDbl never sees DBNull.
                        If Not IsDBNull(RD2("TotalCout")) Then
                            totalCout += CDbl(RD2("TotalCout"))
                        End If

                        If Not IsDBNull(RD2("CoutLabo")) Then
                            totalCoutLabo += CDbl(RD2("CoutLabo"))
                        End If
                    End While
                End Using
            End Using

            ' totalPrt counts rows, so it always holds a whole number even though its type is
            ' Double.
            InfosC4.Text = totalPrt.ToString()
            InfosC5.Text = Format(totalCout, "#,##")
            InfosC6.Text = Format(totalCoutLabo, "#,##")

        Catch ex As Exception
            ' Any failure, whether SQL or conversion, shows a message and leaves InfosC4–InfosC6
            ' unchanged, since they are written only after the loop.
            MsgBox("Erreur calcul prothèses : " & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Exports the same prosthesis query as CalcHistoPrtMed to a chosen .xlsx file. The French
    ''' column aliases become the sheet headers.
    ''' </summary>
    Private Sub CmdHistoPrintPRT_Click(sender As Object, e As EventArgs) Handles CmdHistoPrintPRT.Click
        Dim h1 As Date = TxtH0.Value.Date
        Dim h2 As Date = TxtH3.Value.Date

        ' The aliases (Patient, Prothèse, Total_Cout and so on) become the Excel header cells, so
        ' renaming one changes the exported header.
        Dim cmd As String =
        "
    SELECT Patient.patient as Patient,
           CONCAT(Soins.trt, ' ', Soins.dent) AS Prothèse ,
           MAX(Soins.cout) AS Total_Cout,
           SUM(Soins.vers) AS Total_Vers,
           LastDtVersOfPRT.LastDateVers as Date_dernier_vers,
           SuivPrt.stat as Etat,
           SuivPrt.tarif AS Cout_Labo
    FROM LastDtVersOfPRT
         INNER JOIN Soins ON LastDtVersOfPRT.codep = Soins.codep
                        AND LastDtVersOfPRT.num0 = Soins.num0
                        AND LastDtVersOfPRT.trt = Soins.trt
         LEFT OUTER JOIN SuivPrt ON Soins.num0 = SuivPrt.nprt
         LEFT OUTER JOIN Patient ON Soins.codep = Patient.code
    WHERE LastDtVersOfPRT.LastDateVers >= '" & h1.ToString(FDT) & "'
      AND LastDtVersOfPRT.LastDateVers <= '" & h2.ToString(FDT) & "' "

        If Trim(TxtHist4.Text) <> "" Then
            cmd &= " AND Soins.med = @med "
        End If

        cmd &=
        "
    GROUP BY Patient.patient,
             Soins.trt,
             Soins.dent,
             LastDtVersOfPRT.LastDateVers,
             SuivPrt.stat,
             SuivPrt.tarif
    ORDER BY LastDtVersOfPRT.LastDateVers"

        ' --- Choix du fichier Excel --- 
        Dim saveDlg As New SaveFileDialog With {
        .Filter = "Fichier Excel (*.xlsx)|*.xlsx",
        .FileName = "Historique_Soins_" & Date.Now.ToString("yyyyMMdd_HHmm")
    }

        ' The file is chosen before querying, so cancelling the dialog avoids any database work.
        If saveDlg.ShowDialog() <> DialogResult.OK Then Exit Sub

        ' --- Récupération des données ---
        Dim dt As New DataTable()
        ' This uses a new connection from DataSRC rather than the shared con, and it is disposed
        ' when the Using block ends.
        Try
            Using connex As New SqlClient.SqlConnection(DataSRC)
                Using cmd2 As New SqlClient.SqlCommand(cmd, connex)
                    If Trim(TxtHist4.Text) <> "" Then
                        cmd2.Parameters.Add("@med", SqlDbType.VarChar).Value = TxtHist4.Text
                    End If
                    connex.Open()
                    Using adp As New SqlClient.SqlDataAdapter(cmd2)
                        adp.Fill(dt)
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' On a query failure the method stops before any file is created.
            MessageBox.Show("Erreur SQL : " & ex.Message, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' An empty result writes no file.
        If dt.Rows.Count = 0 Then
            MessageBox.Show("Aucune donnée à exporter.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' --- Export Excel avec ClosedXML ---
        Try
            ' The workbook is disposed after SaveAs, and the file is opened only once the Using
            ' block has ended.
            Using wb As New XLWorkbook()
                Dim ws = wb.Worksheets.Add("Historique")

                ' Écriture du DataTable
                ws.Cell(1, 1).InsertTable(dt, "HistoriqueSoins", True)

                ' Ajuste automatiquement les colonnes
                ws.Columns().AdjustToContents()

                ' En-têtes en gras et grisés
                ws.Row(1).Style.Font.Bold = True
                ' Row 1 holds the headers written by InsertTable with its header flag set to True,
                ' so styling it bolds and greys them.
                ws.Row(1).Style.Fill.BackgroundColor = XLColor.LightGray

                ' Sauvegarde du fichier
                wb.SaveAs(saveDlg.FileName)
            End Using

            ' The success message is shown before the file is opened, so the user sees the saved
            ' path first.
            MessageBox.Show("Export Excel réussi ✔" & vbCrLf & saveDlg.FileName,
                        "Succès", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Ouvrir le fichier automatiquement
            If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", """" & saveDlg.FileName & """") Else Process.Start(saveDlg.FileName)

        Catch ex As Exception
            ' Errors from building, saving or opening the file all end up here, either after the
            ' success message or in its place.
            MessageBox.Show("Erreur export Excel : " & ex.Message, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the month menu directly under the button, at x 0 and y equal to the button's height.
    ''' </summary>
    Private Sub CmdDtMonth_Click(sender As Object, e As EventArgs) Handles CmdDtMonth.Click

        ' Travaille histo
        CmsMois.Show(CmdDtMonth, 0, CmdDtMonth.Height)

    End Sub

    ''' <summary>
    ''' Expects sender to be a ToolStripMenuItem whose Tag holds a month number from 1 to 12. It
    ''' sets TxtH0 and TxtH3 to that month's first and last day, then reloads the history.
    ''' </summary>
    Private Sub MenuMois_Click(sender As Object, e As EventArgs)

        Dim item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim MoisChoisi As Integer = CInt(item.Tag)

        Dim AnneeCourante As Integer = Now.Year
        Dim MoisActuel As Integer = Now.Month

        ' Déterminer année cible
        If MoisChoisi > MoisActuel Then
            ' A month later than the current one is taken from last year. For example, in March,
            ' choosing 11 gives November of the previous year, while choosing 2 gives February of
            ' this year.
            AnneeCourante -= 1
        End If

        ' Construire les dates
        Dim DateDebut As New Date(AnneeCourante, MoisChoisi, 1)
        ' DaysInMonth handles month length and leap years; for example, February ends on the 29th
        ' in a leap year.
        Dim DateFin As New Date(AnneeCourante, MoisChoisi, DateTime.DaysInMonth(AnneeCourante, MoisChoisi))

        ' Injecter dans vos DateTimePicker
        TxtH0.Value = DateDebut : TxtH3.Value = DateFin
        ' StartLoadHisto runs only after both pickers are set, so the reload sees the new range.
        StartLoadHisto()
        LblSearch.Visible = False

    End Sub
    Private Sub TxtH0_ValueChanged(sender As Object, e As EventArgs) Handles TxtH0.ValueChanged


    End Sub


End Class
