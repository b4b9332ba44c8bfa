' Handles the care-history screen. It filters Soins rows by date range, care type, doctor, patient
' name or group, and a paid-only switch, then shows them in FlexHisto or prints them.
' StartLoadHisto copies the filter controls into a dictionary. The worker's DoWork builds and runs
' the query from that copy, and RunWorkerCompleted binds the result on the UI thread before
' calling LoadStats, FlexHistoRef and CalcHistoPrtMed. The print button rebuilds a similar query
' synchronously from the controls and passes the table to PrintHistoMed, and on load LoadLists
' must fill the filter lists before the first search reads them.
Partial Public Class FrmHisto
    Inherits System.Windows.Forms.Form

    Private Sub CmdHistoPrint_Click(sender As Object, e As EventArgs) Handles CmdHistoPrint.Click
        ' Printing is allowed only for user type 1; any other type returns silently without
        ' querying.
        If PublicVar.UserType <> 1 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        ' Définir une variable pour stocker les sélections
        Dim selectedMenus As New List(Of Integer)
        ' Each checked type box contributes its index as a care-type code, so checking F1 and F3
        ' gives the list {1, 3}.
        If MenuF0.Checked Then selectedMenus.Add(0)
        If MenuF1.Checked Then selectedMenus.Add(1)
        If MenuF2.Checked Then selectedMenus.Add(2)
        If MenuF3.Checked Then selectedMenus.Add(3)
        If MenuF4.Checked Then selectedMenus.Add(4)
        If MenuF5.Checked Then selectedMenus.Add(5)

        ' Générer la requête SQL avec filtrage basé sur les sélections
        Dim filtreType As String = ""
        ' The IN filter is added only when one to five boxes are checked, so checking none or all
        ' six means no type filter. With {1, 3} the fragment becomes " AND soins.typess IN (1,3)
        ' ". Only fixed integers are concatenated here; user text always goes through parameters.
        If selectedMenus.Count > 0 AndAlso selectedMenus.Count < 6 Then
            filtreType = " AND soins.typess IN (" & String.Join(",", selectedMenus) & ") "
        End If

        ' Rs is the patient-name or group search text, and an empty value skips that condition
        ' entirely.
        Dim Rs As String = Trim(TxtHist5.Text)
        Dim D1 As Date = TxtH0.Value.Date
        Dim D2 As Date = TxtH3.Value.Date

        ' Requête SQL
        Application.DoEvents()

        ' Unlike the background query, this one joins CoutVersReste on num0 alone, builds Soin
        ' without the step column, has no TypePaiement column, and compares dates with BETWEEN on
        ' Date values. Total and Reste fall back to 0 when no CoutVersReste row matches.
        Dim StrSql As String = "SELECT Soins.num,   Soins.dates, TypeSoin.typesoin,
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
         FROM Soins
         LEFT JOIN Patient ON Soins.codep = Patient.code
         LEFT JOIN CoutVersReste CVR ON Soins.num0 = CVR.num0
         LEFT JOIN TypeSoin ON Soins.typess = TypeSoin.codesoin
         WHERE Soins.del = 0
         AND Soins.dates BETWEEN @D1 AND @D2 " & filtreType

        ' The doctor condition and its @med parameter are both keyed on the same trimmed text, so
        ' the SQL and the parameters stay in step.
        If TxtHist4.Text.Trim() <> "" Then
            StrSql &= " AND Soins.med = @med "
        End If

        ' With MenuF6 unchecked, only rows with a positive payment are kept.
        If MenuF6.Checked = False Then StrSql &= " AND Soins.vers > 0 "
        ' Name matching is a contains search, while the group must match exactly, so "Dupo" finds
        ' the patient "Dupont" but not a group called "Dupont".
        If Rs <> "" Then
            StrSql &= " AND (Patient.patient LIKE @RS OR Patient.groupe = @RSExact) "
        End If

        StrSql &= " ORDER BY Soins.dates "

        ' Exécution de la requête SQL
        Dim Dt As New DataTable
        Try
            Using cn As New SqlClient.SqlConnection(PublicVar.DataSRC)
                Using cmd As New SqlClient.SqlCommand(StrSql, cn)
                    cmd.Parameters.AddWithValue("@D1", D1)
                    cmd.Parameters.AddWithValue("@D2", D2)

                    If TxtHist4.Text.Trim() <> "" Then
                        cmd.Parameters.AddWithValue("@med", TxtHist4.Text.Trim())
                    End If

                    If Rs <> "" Then
                        ' The wildcards are added around the text, so any % or _ typed by the user
                        ' also act as LIKE wildcards.
                        cmd.Parameters.AddWithValue("@RS", "%" & Rs & "%")
                        cmd.Parameters.AddWithValue("@RSExact", Rs)
                    End If

                    Using adapt As New SqlClient.SqlDataAdapter(cmd)
                        adapt.Fill(Dt)
                    End Using
                End Using
            End Using

            ' Créer et lancer l'impression
            Dim printer As New PrintHistoMed(Dt, D1, D2, TxtHist4.Text.Trim, CStr(PublicVar.A4Printer))
            printer.Imprimer()

        Catch ex As Exception
            MessageBox.Show("Erreur lors de l'impression de l'historique : " & ex.Message,
                           "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub StartLoadHisto()
        ' Only one search can run at a time; a second request while the worker is busy just shows
        ' a message.
        If Not backgroundWorker.IsBusy Then
            LblSearch.Visible = True
            LblSearch.BringToFront()
            Me.Cursor = Cursors.WaitCursor
            ' Counters are reset before the search so stale figures are not shown while it runs.
            InfosC1.Text = "0"
            InfosC2.Text = "0"
            InfosC3.Text = "0"
            InfosC0.Text = "0"

            ' Control values are read here on the UI thread, because DoWork runs on a worker
            ' thread and works only from this dictionary. Dates are passed as strings formatted
            ' with FDT.
            Dim params As New Dictionary(Of String, Object)
            params("D1") = TxtH0.Value.Date.ToString(FDT)
            params("D2") = TxtH3.Value.Date.ToString(FDT)
            params("RS") = Trim(TxtHist5.Text)
            params("Med") = TxtHist4.Text.Trim
            ' PageIndex and PageSize come from form fields and feed the offset computed in
            ' ExecuteQueryInBackground.
            params("PageIndex") = PageIndex
            params("PageSize") = PageSize
            params("MenuF0Checked") = MenuF0.Checked
            params("MenuF1Checked") = MenuF1.Checked
            params("MenuF2Checked") = MenuF2.Checked
            params("MenuF3Checked") = MenuF3.Checked
            params("MenuF4Checked") = MenuF4.Checked
            params("MenuF5Checked") = MenuF5.Checked
            params("MenuF6Checked") = MenuF6.Checked

            backgroundWorker.RunWorkerAsync(params)
        Else
            MessageBox.Show("Un traitement est déjà en cours...")
        End If
    End Sub
    Private Sub BackgroundWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles backgroundWorker.DoWork
        ' Any exception thrown by the query is caught by BackgroundWorker and arrives in
        ' RunWorkerCompleted as e.Error.
        Dim params As Dictionary(Of String, Object) = CType(e.Argument, Dictionary(Of String, Object))
        Dim result As DataTable = ExecuteQueryInBackground(params)
        e.Result = result
    End Sub
    Private Function ExecuteQueryInBackground(ByVal params As Dictionary(Of String, Object)) As DataTable
        Dim result As New DataTable

        ' Définir une variable pour stocker les sélections
        Dim selectedMenus As New List(Of Integer)
        If CBool(params("MenuF0Checked")) Then selectedMenus.Add(0)
        If CBool(params("MenuF1Checked")) Then selectedMenus.Add(1)
        If CBool(params("MenuF2Checked")) Then selectedMenus.Add(2)
        If CBool(params("MenuF3Checked")) Then selectedMenus.Add(3)
        If CBool(params("MenuF4Checked")) Then selectedMenus.Add(4)
        If CBool(params("MenuF5Checked")) Then selectedMenus.Add(5)

        ' Générer la requête SQL avec filtrage basé sur les sélections
        Dim filtreType As String = ""
        ' Same type-filter rule as in the print handler, but read from the dictionary snapshot
        ' instead of the menu items.
        If selectedMenus.Count > 0 AndAlso selectedMenus.Count < 6 Then
            filtreType = " AND Soins.typess IN (" & String.Join(",", selectedMenus) & ") "
        End If


        ' Compared with the print query, the CoutVersReste join also matches on codep.
        ' TypePaiement shows 'CIB' when oldnum is 1 and 'Espèce' otherwise.
        Dim sql As String = "SELECT 
                            Soins.num, 
                            Soins.dates, 
                            TypeSoin.typesoin,
                            CASE 
                                WHEN Patient.Groupe IS NOT NULL AND Patient.Groupe <> '' 
                                THEN Patient.patient + ' - ' + Patient.Groupe
                                ELSE Patient.patient
                            END AS patient,
                            (SELECT TOP 1 ISNULL(s2.trt, '') + '  ' + ISNULL(s2.step, '') + ' ' + ISNULL(s2.dent, '') AS Soin FROM Soins s2 WHERE s2.num = Soins.num0) AS Soin,
                            Soins.med,
                            ISNULL(CVR.Total,0) AS Total,
                            Soins.vers,
                            ISNULL(CVR.Reste,0) AS Reste,
                            Patient.groupe,
                            Patient.code,
                            CASE 
                                WHEN oldnum = 1 THEN 'CIB'
                                ELSE 'Espèce'
                            END AS TypePaiement
                              FROM Soins LEFT OUTER JOIN
                                 CoutVersReste AS CVR ON Soins.codep = CVR.codep AND Soins.num0 = CVR.num0 LEFT OUTER JOIN
                                 Patient ON Soins.codep = Patient.code LEFT OUTER JOIN
                                 TypeSoin ON Soins.typess = TypeSoin.codesoin
                                 WHERE Soins.del = 0
                            AND Soins.dates >= @D1 
                            AND Soins.dates <= @D2 " & filtreType


        ' Med is trimmed here for both the test and the parameter value, whereas RS was already
        ' trimmed in StartLoadHisto.
        If params("Med").ToString().Trim() <> "" Then
            sql &= " AND Soins.med = @med "
        End If

        If CBool(params("MenuF6Checked")) = False Then sql &= " AND Soins.vers > 0 "

        If params("RS").ToString() <> "" Then
            sql &= " AND (Patient.patient LIKE @RS OR Patient.groupe = @RSExact) "
        End If

        ' The offset is the page number times the page size, so page 2 with a size of 50 gives
        ' 100. It is passed as @Offset together with @PageSize.
        Dim offset As Integer = CInt(params("PageIndex")) * CInt(params("PageSize"))
        sql &= " ORDER BY Soins.dates "

        Using cn As New SqlClient.SqlConnection(PublicVar.DataSRC)
            Using cmd As New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@D1", params("D1"))
                cmd.Parameters.AddWithValue("@D2", params("D2"))
                cmd.Parameters.AddWithValue("@Offset", offset)
                cmd.Parameters.AddWithValue("@PageSize", CInt(params("PageSize")))
                If params("Med").ToString().Trim() <> "" Then cmd.Parameters.AddWithValue("@med", params("Med").ToString().Trim())
                If params("RS").ToString() <> "" Then cmd.Parameters.AddWithValue("@RS", "%" & params("RS").ToString() & "%")
                If params("RS").ToString() <> "" Then cmd.Parameters.AddWithValue("@RSExact", params("RS").ToString())
                Using adapt As New SqlClient.SqlDataAdapter(cmd)
                    adapt.Fill(result)
                End Using
            End Using
        End Using

        Return result
    End Function

    Private Sub BackgroundWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles backgroundWorker.RunWorkerCompleted
        Try
            ' Errors and cancellation hide the searching label and return early; the Finally block
            ' still runs and re-enables the filter controls.
            If e.Error IsNot Nothing Then
                LblSearch.Visible = False
                MessageBox.Show("Erreur lors de la recherche : " & e.Error.Message, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            ElseIf e.Cancelled Then
                LblSearch.Visible = False
                MessageBox.Show("Recherche annulée", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                Dim result As DataTable = CType(e.Result, DataTable)

                'Mise à jour FlexHisto
                FlexHisto.DataSource = Nothing
                FlexHisto.Rows = 1
                FlexHisto.DataSource = result

                ' Définir une variable pour stocker les sélections
                Dim selectedMenus As New List(Of Integer)
                If MenuF0.Checked Then selectedMenus.Add(0)
                If MenuF1.Checked Then selectedMenus.Add(1)
                If MenuF2.Checked Then selectedMenus.Add(2)
                If MenuF3.Checked Then selectedMenus.Add(3)
                If MenuF4.Checked Then selectedMenus.Add(4)
                If MenuF5.Checked Then selectedMenus.Add(5)

                ' Générer le filtre SQL basé sur les sélections
                Dim filtreType As String = ""
                If selectedMenus.Count > 0 AndAlso selectedMenus.Count < 6 Then
                    filtreType = " AND Soins.typess IN (" & String.Join(",", selectedMenus) & ") "
                End If

                ' The order matters: LoadStats fills InfosC1 and InfosC2, and FlexHistoRef then
                ' formats the freshly bound grid and fills InfosC3 and InfosC0.
                LoadStats(TxtH0.Value.Date, TxtH3.Value.Date, filtreType)
                FlexHistoRef()
                CalcHistoPrtMed()

                LblSearch.Visible = False
            End If
        Catch ex As Exception
            LblSearch.Visible = False
            MessageBox.Show("Erreur lors de l'affichage des résultats : " & ex.Message, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default

            TxtHist5.Enabled = True
            TxtH0.Enabled = True
            TxtH3.Enabled = True
            MenuF0.Enabled = True
            MenuF1.Enabled = True
            MenuF2.Enabled = True
            MenuF3.Enabled = True
            MenuF4.Enabled = True
            MenuF5.Enabled = True
            MenuF6.Enabled = True
        End Try

        ' In a single-line If, both statements after the colon belong to the If, so users other
        ' than types 1 and 4 lose both the print and export buttons.
        If PublicVar.UserType <> 1 And PublicVar.UserType <> 4 Then CmdHistoPrint.Enabled = False : CmdHistoExport.Enabled = False
    End Sub

    ''' <summary>
    ''' Fills the patient count and payment total labels for the same date, type, doctor and name
    ''' filters that the grid uses.
    ''' </summary>
    Private Sub LoadStats(D1 As Date, D2 As Date, filtreType As String)
        Try
            Dim StrD1 As Date = D1.ToString(FDT)
            Dim StrD2 As Date = D2.ToString(FDT)

            ' COUNT(codep) is the number of care rows (not displayed), COUNT(DISTINCT codep) the
            ' number of patients shown in InfosC1, SUM(vers) the total paid. The INNER JOIN drops
            ' rows without a matching patient, and there is no vers > 0 condition.
            SSQL = "SELECT COUNT(Soins.codep) AS Expr1, COUNT(DISTINCT Soins.codep) AS Expr2, SUM(Soins.vers) AS Expr3
                    FROM Soins INNER JOIN Patient ON Soins.codep = Patient.code  
                    WHERE Soins.del=0 
                    AND Soins.dates >= @D1 
                    AND Soins.dates <=  @D2 " & filtreType
            If TxtHist4.Text.Trim() <> "" Then
                SSQL &= " AND Soins.med = @med "
            End If
            Dim Strrs As String = TxtHist5.Text.Trim
            If Strrs <> "" Then SSQL &= " AND (Patient.patient LIKE @RSLike OR Patient.groupe = @RS) "
            Using cn As New SqlClient.SqlConnection(PublicVar.DataSRC)
                Using cmd As New SqlClient.SqlCommand(CStr(SSQL), cn)
                    cmd.Parameters.AddWithValue("@D1", StrD1.ToString(FDT))
                    cmd.Parameters.AddWithValue("@D2", StrD2.ToString(FDT))
                    If TxtHist4.Text.Trim() <> "" Then cmd.Parameters.AddWithValue("@med", TxtHist4.Text.Trim())
                    If Strrs <> "" Then
                        cmd.Parameters.AddWithValue("@RSLike", "%" & Strrs & "%")
                        cmd.Parameters.AddWithValue("@RS", Strrs)
                    End If
                    cn.Open()
                    Using rdr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                        ' An aggregate query without GROUP BY returns one row even when nothing
                        ' matches. SUM then gives NULL, its text is empty, and Val turns it into
                        ' 0.
                        If rdr.HasRows Then
                            rdr.Read()
                            ' Column 1 is the distinct patient count; column 0 is read but not
                            ' shown.
                            InfosC1.Text = rdr(1).ToString
                            InfosC2.Text = Format(Val(rdr(2).ToString), "#,##")
                        Else
                            InfosC1.Text = "0"
                            InfosC2.Text = "0"
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' On failure the labels keep the "0" that StartLoadHisto set before the search.
            MsgBox("Erreur calcule infos :" & vbCrLf & ex.Message, CType(-2147221504, MsgBoxStyle))
        End Try
    End Sub
    Private Sub FlexHistoRef()
        With FlexHisto
            .Visible = True
            .Top = 0
            .Left = 0
            ' A grid with no rows has nothing to label, so formatting stops here.
            If .Rows = 0 Then Exit Sub
            ' Column indices follow the query's column order: 0 is num and 10 is Patient.code,
            ' both hidden, while 1 to 9 are the visible columns labelled below.
            .ColHidden(0) = True
            .ColHidden(10) = True
            ' Widths are fractions of the form width, so on a 1000-pixel form the Date column gets
            ' 80 and Patient gets 150.
            .TextMatrix(0, 1) = "Date" : .ColWidth(1) = Me.Width * 0.08 : .ColAlignment(1) = 5
            .TextMatrix(0, 2) = "Type" : .ColWidth(2) = Me.Width * 0.1
            .TextMatrix(0, 3) = "Patient" : .ColWidth(3) = Me.Width * 0.15
            .TextMatrix(0, 4) = "Soin" : .ColWidth(4) = Me.Width * 0.18
            .TextMatrix(0, 5) = "Médecin" : .ColWidth(5) = Me.Width * 0.13
            .TextMatrix(0, 6) = "Coût total" : .ColWidth(6) = Me.Width * 0.08 : .ColAlignment(6) = 7
            .TextMatrix(0, 7) = "Versement" : .ColWidth(7) = Me.Width * 0.08 : .ColAlignment(7) = 7
            .TextMatrix(0, 8) = "Reste" : .ColWidth(8) = Me.Width * 0.08 : .ColAlignment(8) = 7
            .TextMatrix(0, 9) = "Groupe" : .ColWidth(9) = Me.Width * 0.1
            For i As Integer = 0 To .Cols - 1
                .FixedAlignment(i) = 5
            Next
            ' The visible total is computed from the grid's Versement column, so it covers exactly
            ' the rows shown, including the paid-only switch that LoadStats does not apply.
            InfosC3.Text = Format(SumColumn7(FlexHisto), "#,##")
            .ColFormat(6) = "#,##"
            .ColFormat(7) = "#,##"
            .ColFormat(8) = "#,##"
            .TopRow = 0
            ' Subtracting one leaves out the header row, so InfosC0 counts data rows only.
            InfosC0.Text = .Rows - 1
        End With
    End Sub
    ''' <summary>
    ''' Starts at FixedRows to skip the header and adds Val of each cell in column 7. Val reads
    ''' leading digits, so cells "1500" and "2000" sum to 3500, and an empty cell adds 0.
    ''' </summary>
    Private Function SumColumn7(grid) As Double
        Dim sum As Double = 0
        For i As Integer = grid.FixedRows To grid.Rows - 1
            sum += Val(grid.TextMatrix(i, 7))
        Next
        Return sum
    End Function

    Private Sub FrmHisto_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Closing this form brings FrmPat back to the front.
        FrmPat.Show() : FrmPat.Focus()
    End Sub
    Private Sub LoadLists()
        ' A new list is built from ListMeds so that adding "RADIOLOGIE" does not change the shared
        ' list used by the other two combos.
        Dim nlisteMeds As New List(Of String)(PublicVar.ListMeds)
        nlisteMeds.Add("RADIOLOGIE")
        With TxtHist4
            .DataSource = Nothing
            .DataSource = nlisteMeds
            .SelectedIndex = -1
        End With
        With TxtHPrt2
            .DataSource = Nothing
            .DataSource = PublicVar.ListMeds
            .SelectedIndex = -1
        End With
        With TxtCdr2
            .DataSource = Nothing
            .DataSource = PublicVar.ListMeds
            .SelectedIndex = -1
        End With

        TxtHist4.Enabled = True

        ' User type 2 is locked to their own name as the doctor filter, which StartLoadHisto then
        ' picks up.
        If PublicVar.UserType = 2 Then
            TxtHist4.Text = PublicVar.UserName
            TxtHist4.Enabled = False
        End If

        TxtHist5.DataSource = Nothing
        SSQL = "SELECT * from conv"
        Conn(DataSRC, SSQL)
        ' The first row of conv is read, and each of its first ten columns that is not empty
        ' becomes a group choice in TxtHist5.
        RD.Read()
        TxtHist5.Items.Clear()

        If RD.HasRows Then
            For pp As Integer = 0 To 9
                If RD(pp).ToString <> "" Then
                    TxtHist5.Items.Add(RD(pp))
                End If
            Next
        End If
        TxtHist5.SelectedIndex = -1
    End Sub
    Private Sub FrmHisto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LblSearch.Visible = False
        backgroundWorker.WorkerReportsProgress = False
        ' Enabling cancellation is what allows the Cancelled branch in RunWorkerCompleted to be
        ' reached.
        backgroundWorker.WorkerSupportsCancellation = True

        DarkTheme.ApplyDarkTheme(Me)
        Me.Icon = FrmMain.Icon
        '00 Boutons
        RoundButton(CmdHistoExport)
        RoundButton(CmdSearchHisto)
        RoundButton(CmdHistoPrint)
        RoundButton(CmdHistoPrintPRT)
        '00 Charger les variables nécessaires, ORDRE DES VARIABLES IMPORTANT
        LoadLists()
        ' StartLoadHisto must follow LoadLists, because it reads TxtHist4, which LoadLists may set
        ' to the user's name.
        StartLoadHisto()
        LoadCRD()
        ' User type 3 opens directly on the third tab.
        If PublicVar.UserType = 3 Then
            TabHisto.SelectedIndex = 2
        End If
        '00 Remplir Menu Mois
        InitMenuMois()
    End Sub


    Private Sub TabODF_gotfocus(sender As Object, e As EventArgs) Handles TabHisto.GotFocus
        ' Focus is moved off the tab control onto Label54 whenever the tab control receives it.
        Label54.Focus()
    End Sub

    Private Sub TxtH3_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtH3.KeyDown

        ' Pressing Enter in either date box or in the search box starts the same background
        ' search.
        If e.KeyCode = Keys.Enter Then
            StartLoadHisto()
        End If

    End Sub

    Private Sub TxtH0_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtH0.KeyDown
        If e.KeyCode = Keys.Enter Then
            StartLoadHisto()
        End If
    End Sub

    Private Sub TxtHist5_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtHist5.KeyDown
        If e.KeyCode = Keys.Enter Then
            StartLoadHisto()
        End If
    End Sub

End Class
