' Builds two reports on the history form. The first is an HTML export of care rows, filtered by
' date range, checked type items, doctor and patient text. The second is a prosthesis follow-up
' grid that lists rows, totals them and lets the user edit the purchase price and status. The
' filter menu items only toggle their Checked state; the export reads that state when it builds
' its SQL. SearchSuivPrt and CalcStatPrt build the same WHERE clause and both take parameters from
' AddFiltresPrt, so a new condition must be added to all three. A grid edit writes to SuivPrt and
' reruns the search, which reloads the grid and the totals.
Imports System.IO
Imports System.Data.SqlClient

Partial Public Class FrmHisto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the history query with the current filters and opens the HTML file built from the
    ''' result. Any error is shown in a message box. The Finally block restores the cursor on every
    ''' path, including the Exit Sub in Catch.
    ''' </summary>
    Private Sub CmdHistoExport_Click(sender As System.Object, e As System.EventArgs) Handles CmdHistoExport.Click
        Me.Cursor = Cursors.WaitCursor

        Try
            Dim selectedTypess As New List(Of Integer)
            ' Each checked item adds its fixed code from 0 to 5, in menu order rather than in the
            ' order the items were clicked.
            If MenuF0.Checked Then selectedTypess.Add(0)
            If MenuF1.Checked Then selectedTypess.Add(1)
            If MenuF2.Checked Then selectedTypess.Add(2)
            If MenuF3.Checked Then selectedTypess.Add(3)
            If MenuF4.Checked Then selectedTypess.Add(4)
            If MenuF5.Checked Then selectedTypess.Add(5)

            Dim typess As String = ""
            ' The IN clause is added only when some but not all six types are checked, so none
            ' checked and all checked both mean no type filter. Example: with F1 and F3 checked,
            ' the clause is " AND Soins.typess IN (1,3) ". The joined values can only be the
            ' integers 0 to 5.
            If selectedTypess.Count > 0 AndAlso selectedTypess.Count < 6 Then
                typess = " AND Soins.typess IN (" & String.Join(",", selectedTypess) & ") "
            End If

            Dim RS As String = Trim(TxtHist5.Text)
            ' Only the date parts are passed, so both BETWEEN bounds are at midnight.
            Dim DT1 As Date = TxtH0.Value.Date
            Dim DT2 As Date = TxtH3.Value.Date

            ' Soin comes from the row whose num equals this row's num0, and TOP 1 keeps it to one
            ' value. Total and Reste come from CoutVersReste matched on both codep and num0, and
            ' ISNULL turns a missing match into 0. The group is appended after " - " only when it
            ' is non-empty.
            Dim ssql As String = "SELECT Soins.num,   Soins.dates, TypeSoin.typesoin,
                        CASE 
                            WHEN Patient.Groupe IS NOT NULL AND Patient.Groupe <> '' 
                            THEN Patient.patient + ' - ' + Patient.Groupe
                            ELSE Patient.patient
                        END AS patient,
                        (SELECT TOP 1 ISNULL(trt, '') + '  ' + ISNULL(dent, '') FROM Soins s2 WHERE s2.num = Soins.num0) AS Soin,
                        Soins.med,
                        ISNULL(CVR.Total,0) AS Total,
                        Soins.vers,
                        ISNULL(CVR.Reste,0) AS Reste,
                        Patient.groupe,
                        Patient.code
                         FROM Soins LEFT OUTER JOIN
                         CoutVersReste AS CVR ON Soins.codep = CVR.codep AND Soins.num0 = CVR.num0 LEFT OUTER JOIN
                         Patient ON Soins.codep = Patient.code LEFT OUTER JOIN
                         TypeSoin ON Soins.typess = TypeSoin.codesoin
                         WHERE Soins.del = 0
                         AND Soins.dates BETWEEN @D1 AND @D2 " & typess

            ' Each optional condition appended here has its parameter added below under the same
            ' test. A named parameter in the SQL with no value supplied makes the command fail.
            If TxtHist4.Text.Trim() <> "" Then ssql &= " AND Soins.med = @med "
            ' With MenuF6 unchecked, only rows with vers above 0 are exported. Checking it also
            ' keeps rows with no vers.
            If Not MenuF6.Checked Then ssql &= " AND Soins.vers > 0 "
            If RS <> "" Then
                ' RS matches the patient name anywhere in the text, because the parameter below
                ' wraps it in %, or matches the group name exactly.
                ssql &= " AND (Patient.patient LIKE @RS OR Patient.groupe = @RSExact) "
            End If

            ' ORDER BY must follow every WHERE condition, so it is appended last.
            ssql &= " ORDER BY Soins.dates "

            Dim dt As New DataTable()
            Using cn As New SqlClient.SqlConnection(DataSRC)
                Using cmd As New SqlClient.SqlCommand(ssql, cn)
                    ' A timeout of 120 seconds allows for long date ranges.
                    cmd.CommandTimeout = 120
                    cmd.Parameters.AddWithValue("@D1", DT1)
                    cmd.Parameters.AddWithValue("@D2", DT2)
                    ' Uses the same trimmed text that the test at the top of the SQL build used.
                    If TxtHist4.Text.Trim() <> "" Then cmd.Parameters.AddWithValue("@med", TxtHist4.Text.Trim())
                    If RS <> "" Then
                        cmd.Parameters.AddWithValue("@RS", "%" & RS & "%")
                        cmd.Parameters.AddWithValue("@RSExact", RS)
                    End If

                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ' Fill opens and closes the connection itself, so no explicit Open is
                        ' needed.
                        da.Fill(dt)
                    End Using
                End Using
            End Using

            Dim titre As String = "Historique Soins"
            ' The period label is the current text of InfosC2; it is not rebuilt from DT1 and DT2.
            Dim periode As String = InfosC2.Text
            ' The returned string is used as the path of the file to open.
            Dim cheminHTML As String = HtmlExportModule.ExportEnHTML_FromDataTable(dt, titre, "", periode)
            ' With UseShellExecute the report opens in the program associated with its file type.
            ' Mono on Linux hands no file to the desktop opener that way, so xdg-open is called there.
            If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", """" & cheminHTML & """") Else Process.Start(New ProcessStartInfo(cheminHTML) With {.UseShellExecute = True})
        Catch ex As Exception
            MessageBox.Show("Erreur Export HTML : " & ex.Message, "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Releases the COM wrapper of obj. An exception from ReleaseComObject, such as for an object
    ''' that is not a COM object, is swallowed. GC.Collect runs in every case.
    ''' </summary>
    Private Sub ReleaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Returns basePath as given when no file exists there. Otherwise it inserts a counter,
    ''' starting at 2, directly before the extension. Example: if Suivi.xlsx exists it tries
    ''' Suivi2.xlsx, then Suivi3.xlsx, and so on until a free name is found.
    ''' </summary>
    Private Function GetNextAvailableFileName(ByVal basePath As String) As String
        Dim dir As String = Path.GetDirectoryName(basePath)
        Dim name As String = Path.GetFileNameWithoutExtension(basePath)
        Dim ext As String = Path.GetExtension(basePath)
        Dim newPath As String = Path.Combine(dir, name & ext)
        Dim i As Integer = 2
        While File.Exists(newPath)
            newPath = Path.Combine(dir, name & i.ToString() & ext)
            i += 1
        End While
        Return newPath
    End Function


    Private Sub CmdFiltre_Click(sender As System.Object, e As System.EventArgs) Handles CmdFiltreH.Click
        ' Opens the filter menu at the mouse pointer's screen position.
        MenuFiltre.Show(MousePosition.X, MousePosition.Y)
    End Sub

    ''' <summary>
    ''' Each MenuF handler saves the menu's position, toggles its own check and reopens the menu at
    ''' that spot. This lets the user set several filters without reopening the menu by hand.
    ''' </summary>
    Private Sub MenuF0_Click(sender As System.Object, e As System.EventArgs) Handles MenuF0.Click
        Dim x As Integer
        Dim y As Integer

        x = MenuFiltre.Location.X
        y = MenuFiltre.Location.Y

        MenuF0.Checked = Not MenuF0.Checked

        MenuFiltre.Show(x, y)
    End Sub

    Private Sub MenuF1_Click(sender As System.Object, e As System.EventArgs) Handles MenuF1.Click
        Dim x As Integer
        Dim y As Integer

        x = MenuFiltre.Location.X
        y = MenuFiltre.Location.Y

        MenuF1.Checked = Not MenuF1.Checked

        MenuFiltre.Show(x, y)

    End Sub

    Private Sub MenuF2_Click(sender As System.Object, e As System.EventArgs) Handles MenuF2.Click
        Dim x As Integer
        Dim y As Integer

        x = MenuFiltre.Location.X
        y = MenuFiltre.Location.Y

        MenuF2.Checked = Not MenuF2.Checked

        MenuFiltre.Show(x, y)
    End Sub

    Private Sub MenuF3_Click(sender As System.Object, e As System.EventArgs) Handles MenuF3.Click
        Dim x As Integer
        Dim y As Integer

        x = MenuFiltre.Location.X
        y = MenuFiltre.Location.Y

        MenuF3.Checked = Not MenuF3.Checked

        MenuFiltre.Show(x, y)
    End Sub

    Private Sub MenuF4_Click(sender As System.Object, e As System.EventArgs) Handles MenuF4.Click
        Dim x As Integer
        Dim y As Integer

        x = MenuFiltre.Location.X
        y = MenuFiltre.Location.Y

        MenuF4.Checked = Not MenuF4.Checked

        MenuFiltre.Show(x, y)
    End Sub

    Private Sub MenuF5_Click(sender As System.Object, e As System.EventArgs) Handles MenuF5.Click
        Dim x As Integer
        Dim y As Integer

        x = MenuFiltre.Location.X
        y = MenuFiltre.Location.Y

        MenuF5.Checked = Not MenuF5.Checked

        MenuFiltre.Show(x, y)
    End Sub

    ''' <summary>
    ''' MenuF6 adds no type code. It only decides whether the export keeps rows with no vers.
    ''' </summary>
    Private Sub MenuF6_Click(sender As System.Object, e As System.EventArgs) Handles MenuF6.Click
        Dim x As Integer
        Dim y As Integer

        x = MenuFiltre.Location.X
        y = MenuFiltre.Location.Y

        MenuF6.Checked = Not MenuF6.Checked

        MenuFiltre.Show(x, y)

    End Sub
    Private Sub CmdHPrtFind_Click(sender As System.Object, e As System.EventArgs) Handles CmdHPrtFind.Click
        Call SearchSuivPrt()
    End Sub
    ''' <summary>
    ''' Loads the first row of each undeleted type-1 care in the date range (num = num0) into
    ''' FlexSuivPrt, then sets headers, widths and formats by column position. It counts the
    ''' statuses and calls CalcStatPrt for the totals. Column indexes 0 to 14 follow the SELECT
    ''' order, so the column list and the header code must change together.
    ''' </summary>
    Private Sub SearchSuivPrt()
        Dim DT0, DT1 As Date
        Dim ent0, tic0 As Double
        DT0 = TxtHPrt0.Value.Date
        DT1 = TxtHPrt1.Value.Date

        Dim DR As SqlDataAdapter
        Dim DT As DataTable

        ' Dates go into the SQL as text in the FDT format. Profit is TotalVers minus tarif and is
        ' NULL when either the SuivPrt row or the CoutVersReste row is missing.
        SSQL = "Select Soins.num0, Soins.codep, Soins.dates, Patient.patient,Patient.tel, Soins.trt, Soins.dent, CoutVersReste.Total, CoutVersReste.TotalVers, CoutVersReste.Reste, Soins.med, SuivPrt.proth, SuivPrt.tarif, ( CoutVersReste.TotalVers-SuivPrt.tarif) As Profit,SuivPrt.stat 
                FROM  Soins INNER JOIN
                Patient ON Soins.codep = Patient.code LEFT OUTER JOIN
                SuivPrt ON Soins.num = SuivPrt.nprt LEFT OUTER JOIN
                CoutVersReste ON Soins.num0 = CoutVersReste.num0 AND Soins.codep = CoutVersReste.codep
                WHERE (Soins.typess = '1') and (soins.num=soins.num0) and (soins.del=0 )
                And Soins.dates>='" & DT0.ToString(FDT) & "' and Soins.dates<='" & DT1.ToString(FDT) & "' "

        If Trim(TxtHPrt2.Text) <> "" Then
            SSQL = SSQL & " And Soins.med=@med "
        End If
        If Trim(TxtHPrt3.Text) <> "" Then
            SSQL = SSQL & " And Suivprt.proth=@proth "
        End If
        If Trim(TxtHPrt4.Text) <> "" Then
            ' @rech is tested against both the patient name and trt; one parameter serves both
            ' uses.
            SSQL = SSQL & "And (Patient.patient LIKE @rech OR Soins.trt LIKE @rech)"
        End If


        ' The GROUP BY lists every selected column plus SuivPrt.vers, so rows that are identical
        ' in all of these collapse into one grid row.
        SSQL = SSQL & " group  by   Soins.num0, Soins.codep, Soins.dates, Patient.patient,Patient.tel, Soins.trt, Soins.dent, CoutVersReste.Total, CoutVersReste.TotalVers, CoutVersReste.Reste, Soins.med, SuivPrt.proth, SuivPrt.tarif,  SuivPrt.vers ,SuivPrt.stat 
                        order by soins.dates desc "

        DT = New DataTable
        Using cn As New SqlConnection(DataSRC)
            Using cmdPrt As New SqlCommand(SSQL, cn)
                ' AddFiltresPrt tests the same text boxes as the conditions above, so it supplies
                ' exactly the parameters the SQL names.
                AddFiltresPrt(cmdPrt)
                DR = New SqlDataAdapter(cmdPrt)
                DR.Fill(DT)
            End Using
        End Using

        With FlexSuivPrt
            .DataSource = DT
            ' Column 0 holds num0 and column 1 holds codep. Both are hidden, but AfterEdit still
            ' reads column 0 as the SuivPrt key.
            .ColHidden(0) = True
            .ColHidden(1) = True

            For i As Integer = 2 To .Cols - 1
                .FixedAlignment(i) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
            Next
            .TextMatrix(0, 2) = "Date"
            ' Widths are fractions of the grid width; for example, 0.08 of a 1000-pixel grid is
            ' 80.
            .ColWidth(2) = .Width * 0.08
            .ColAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom

            .TextMatrix(0, 3) = "Patient"
            .ColWidth(3) = .Width * 0.12
            .TextMatrix(0, 4) = "Tél."
            .ColWidth(4) = .Width * 0.08

            .TextMatrix(0, 5) = "Prothèse"
            .ColWidth(5) = .Width * 0.12
            .TextMatrix(0, 6) = "Dent"
            .ColWidth(6) = .Width * 0.08

            .TextMatrix(0, 7) = "Coût"
            .ColWidth(7) = .Width * 0.05
            .ColAlignment(7) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter

            .TextMatrix(0, 8) = "Vers."
            .ColWidth(8) = .Width * 0.05
            .ColAlignment(8) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter

            .TextMatrix(0, 9) = "Reste"
            .ColWidth(9) = .Width * 0.05
            .ColAlignment(9) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter

            .TextMatrix(0, 10) = "Médecin"
            .ColWidth(10) = .Width * 0.1

            .TextMatrix(0, 11) = "Laboratoire"
            .ColWidth(11) = .Width * 0.1

            .TextMatrix(0, 12) = "Achat"
            .ColWidth(12) = .Width * 0.05
            .ColAlignment(12) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter

            .TextMatrix(0, 13) = "Profit"
            .ColWidth(13) = .Width * 0.05
            .ColAlignment(13) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter

            .TextMatrix(0, 14) = "Etat"
            .ColWidth(14) = .Width * 0.05
            .ColAlignment(14) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom


            ' Counts rows whose status is exactly "En cours" or "Livrée". Other statuses, and
            ' empty ones, appear only in the row total. Row 0 is the header, so the loop starts at
            ' 1.
            For i As Integer = 1 To .Rows - 1
                If .TextMatrix(i, 14) = "En cours" Then
                    ent0 = ent0 + 1
                End If
                If .TextMatrix(i, 14) = "Livrée" Then
                    tic0 = tic0 + 1
                End If
            Next
            .ColFormat(7) = "#,##"
            .ColFormat(8) = "#,##"
            .ColFormat(9) = "#,##"
            .ColFormat(12) = "#,##"
            .ColFormat(13) = "#,##"
            .Row = 0

            ' Rows includes the header row, so 11 grid rows give a count of 10.
            Me.TxtHPrt5.Text = (.Rows) - 1
            Me.TxtHPrt11.Text = ent0 & " en cours " & ", " & tic0 & " livrées"

        End With

        Call CalcStatPrt()
    End Sub
    Private Sub AddFiltresPrt(ByVal cmdPrt As SqlCommand)
        If Trim(TxtHPrt2.Text) <> "" Then cmdPrt.Parameters.AddWithValue("@med", TxtHPrt2.Text)
        If Trim(TxtHPrt3.Text) <> "" Then cmdPrt.Parameters.AddWithValue("@proth", TxtHPrt3.Text)
        If Trim(TxtHPrt4.Text) <> "" Then cmdPrt.Parameters.AddWithValue("@rech", "%" & TxtHPrt4.Text & "%")
    End Sub
    ''' <summary>
    ''' Uses the same filters as SearchSuivPrt, grouped per care on num0 and codep, and sums the
    ''' per-care values in code. The join on both keys yields one CoutVersReste row per group, so
    ''' MAX takes that single value while SuivPrt tarifs are summed. Example: TotalVers 10000 with
    ''' tarifs 3000 and 2000 gives Tarif 5000 and Profit 5000.
    ''' </summary>
    Private Sub CalcStatPrt()
        Dim DT0, DT1 As Date
        Dim TotalCut, TotalVers, TotalReste, TotalTarif, TotalProfit As Double
        DT0 = TxtHPrt0.Value.Date
        DT1 = TxtHPrt1.Value.Date

        TotalCut = 0
        TotalVers = 0
        TotalReste = 0
        TotalTarif = 0
        TotalProfit = 0
        ' Utiliser CoutVersReste au lieu de calculer manuellement les prix des soins
        SSQL = "SELECT MAX(CoutVersReste.Total) AS Total, MAX(CoutVersReste.TotalVers) AS TotalVers, MAX(CoutVersReste.Reste) AS Reste, SUM(ISNULL(SuivPrt.tarif,0)) AS Tarif, MAX(CoutVersReste.TotalVers)-SUM(ISNULL(SuivPrt.tarif,0)) AS Profit FROM Soins INNER JOIN Patient ON Soins.codep = Patient.code LEFT OUTER JOIN SuivPrt ON Soins.num = SuivPrt.nprt LEFT OUTER JOIN CoutVersReste ON Soins.num0 = CoutVersReste.num0 AND Soins.codep = CoutVersReste.codep WHERE Soins.typess='1' AND Soins.num=Soins.num0 AND Soins.del=0 AND Soins.dates>='" & DT0.ToString(FDT) & "' " & _
                "AND Soins.dates<='" & DT1.ToString(FDT) & "' "

        If Trim(TxtHPrt2.Text) <> "" Then
            SSQL &= "AND Soins.med=@med "
        End If
        If Trim(TxtHPrt3.Text) <> "" Then
            SSQL &= "AND SuivPrt.proth=@proth "
        End If
        If Trim(TxtHPrt4.Text) <> "" Then
            SSQL &= "AND (Patient.patient LIKE @rech OR Soins.trt LIKE @rech) "
        End If
        ' Grouper par soin pour éviter les doublons (CVR a UNIQUE(codep,num0))
        SSQL &= "GROUP BY Soins.num0, Soins.codep"
        Using cn As New SqlConnection(DataSRC)
            cn.Open()
            Using cmdPrt As New SqlCommand(SSQL, cn)
                AddFiltresPrt(cmdPrt)
                Using lecteur As SqlDataReader = cmdPrt.ExecuteReader()
                    While lecteur.Read()
                        ' A NULL adds 0. Profit is NULL whenever TotalVers is NULL, so such a care
                        ' adds nothing to the profit total even if it has a tarif.
                        TotalCut = TotalCut + If(IsDBNull(lecteur("Total")), 0, CDbl(lecteur("Total")))
                        TotalVers = TotalVers + If(IsDBNull(lecteur("TotalVers")), 0, CDbl(lecteur("TotalVers")))
                        TotalReste = TotalReste + If(IsDBNull(lecteur("Reste")), 0, CDbl(lecteur("Reste")))
                        TotalTarif = TotalTarif + If(IsDBNull(lecteur("Tarif")), 0, CDbl(lecteur("Tarif")))
                        TotalProfit = TotalProfit + If(IsDBNull(lecteur("Profit")), 0, CDbl(lecteur("Profit")))
                    End While
                End Using
            End Using
        End Using


        ' Format with "#,##" turns 0 into an empty string, so zero totals show as blank.
        TxtHPrt6.Text = Format(TotalCut, "#,##")
        TxtHPrt7.Text = Format(TotalVers, "#,##")
        TxtHPrt8.Text = Format(TotalReste, "#,##")
        TxtHPrt9.Text = Format(TotalTarif, "#,##")
        TxtHPrt10.Text = Format(TotalProfit, "#,##")

    End Sub
    ''' <summary>
    ''' Resets editing on each mouse press so that only column 14, with a drop-down of the status
    ''' list, and column 12, the purchase price, can be edited. All other cells stay read-only.
    ''' </summary>
    Private Sub FlexSuivPrt_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles FlexSuivPrt.MouseDown
        Dim Liste As String
        Dim Row, Col As Integer
        Liste = "En cours|En cours|Terminée|Livrée|Retour"
        With FlexSuivPrt
            Row = .MouseRow
            Col = .MouseCol
            .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone
            If Col = 14 Then
                .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
                .ColComboList(14) = Liste
            End If
            If Col = 12 Then
                .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
            End If

        End With
    End Sub

    ''' <summary>
    ''' Stores the current row's status and tarif in SuivPrt inside one transaction, updating the
    ''' row if it exists and inserting it otherwise. Both values are written together, so editing
    ''' one also stores the current value of the other. The key is num0 from column 0; it equals num
    ''' for these rows because the search keeps only num = num0, which matches the SuivPrt join on
    ''' num.
    ''' </summary>
    Private Sub FlexSuivPrt_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FlexSuivPrt.AfterEdit
        Dim Nprt As String
        With FlexSuivPrt
            Nprt = .TextMatrix(.Row, 0)

            SSQL = " begin tran 
            If exists(select * from SuivPrt where nprt=@nprt) 
            begin 
            Update SuivPrt set stat=@stat , tarif=@tarif where Suivprt.nprt=@nprt
            End 
            Else begin 
            INSERT INTO SuivPrt (nprt, tarif ,stat) 
            VALUES(@nprt,@tarif,@stat) 
            End 
            commit tran "

            Using cn As New SqlClient.SqlConnection(DataSRC)
                cn.Open()
                Using cmd As New SqlClient.SqlCommand(SSQL, cn)
                    cmd.Parameters.AddWithValue("@nprt", Nprt)
                    cmd.Parameters.AddWithValue("@stat", .TextMatrix(.Row, 14))
                    ' Val reads the leading number of the cell text, and blank text gives 0. The text carries
                    ' the "#,##" group separators (Val("12 000") is 12), so they are dropped first.
                    cmd.Parameters.AddWithValue("@tarif", Val(Replace(.TextMatrix(.Row, 12), Globalization.NumberFormatInfo.CurrentInfo.NumberGroupSeparator, "")))
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            ' Reloading rebuilds the grid and the totals from the stored values.
            Call SearchSuivPrt()
        End With
    End Sub

    Private Sub TabHisto_Click(sender As Object, e As System.EventArgs) Handles TabHisto.Click
        ' Index 1 is the prosthesis page, so selecting it reloads that grid.
        If TabHisto.SelectedIndex = 1 Then
            Call SearchSuivPrt()
        End If
    End Sub

    Private Sub CmdHPrtExp_Click(sender As Object, e As System.EventArgs) Handles CmdHPrtExp.Click
        ' Only UserType 1 may export; any other user returns with no message.
        If UserType <> 1 Then Exit Sub
        Dim path As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop), "Suivi des prothèses.xlsx")
        GetNextAvailableFileName(path)
        ExportToExcel(FlexSuivPrt)
    End Sub

    Private Sub CmdImpFind_Click(sender As Object, e As System.EventArgs) Handles CmdImpFind.Click
        Call LoadCRD()
    End Sub

End Class
