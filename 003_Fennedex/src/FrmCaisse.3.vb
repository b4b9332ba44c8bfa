' Drives the cash-desk tab: it loads the day's care records into a grid, totals the payments, and
' lets staff reclassify, reassign and print them. LoadCaisse fills the grid, FlexCaisseRef lays
' out headers for whichever of three views (detail, per agent/doctor, pivot) is checked, and
' CaisseInfos sums Soins payments per payment type, the oldnum column that TypeVers writes.
' Mouse-down selects the clicked cell first, so Click, the context menu and its handlers all act
' on FlexCaisse.Row. BonVersCmd rebuilds the shared BonVers table for the selected patient and day
' and sends it to the ticket printer.
Imports System.ComponentModel
Imports System.Data.SqlClient

Partial Public Class FrmCaisse
    Inherits System.Windows.Forms.Form

    'Onglet Caisse


    Private Sub CaisseInfos()
        ' The tag starts at "0" so that a query returning no row leaves a zero general total
        ' rather than the value from the previous date or filter.
        TxtCaisse4.Tag = "0"
        LblInfosTTL.Tag = "0"
        LblInfosSoin.Text = ""
        TxtCaisse6.Text = "0"
        Dim FD As Date = TxtCaisse1.Value
        Dim TtlNonEncaiss As Integer
        Dim TtlVersSup As Integer
        LblInfosAAnom.Text = ""
        Dim SSQL As Object
        Dim TotalEspeces As Double
        Dim TotalChq As Double
        Dim TotalCIB As Double
        ' oldnum holds the payment type that TypeVers sets (0 cash, 1 CIB, 2 cheque); TotalGeneral
        ' adds every row, whatever its oldnum.
        SSQL = "SELECT
        SUM(vers) AS TotalGeneral,
        SUM(CASE WHEN oldnum = 0 THEN vers ELSE 0 END) AS TotalEspeces,
        SUM(CASE WHEN oldnum = 1 THEN vers ELSE 0 END) AS TotalCIB,
        SUM(CASE WHEN oldnum = 2 THEN vers ELSE 0 END) AS TotalChk
        FROM Soins Where Soins.dates=@Date and del=0"
        ' A blank combo adds no clause; a doctor chosen with an empty agent gives that doctor's
        ' totals across all agents, and all four sums are narrowed alike.
        Dim FiltreMed As String = Trim(TxtCaisse2.Text)
        Dim FiltreAgent As String = Trim(TxtCaisse3.Text)
        If FiltreMed <> "" Then SSQL = SSQL & " And soins.med=@Med"
        If FiltreAgent <> "" Then SSQL = SSQL & " And soins.agent=@Agent"
        Using cnTotaux As New SqlConnection(PublicVar.DataSRC)
            Using cmdTotaux As New SqlCommand(CStr(SSQL), cnTotaux)
                ' The date is sent as text in PublicVar.FDT format, the same format used for
                ' Soins.dates in the other queries here.
                cmdTotaux.Parameters.AddWithValue("@Date", FD.ToString(PublicVar.FDT))
                If FiltreMed <> "" Then cmdTotaux.Parameters.AddWithValue("@Med", FiltreMed)
                If FiltreAgent <> "" Then cmdTotaux.Parameters.AddWithValue("@Agent", FiltreAgent)
                cnTotaux.Open()
                Using rdTotaux As SqlDataReader = cmdTotaux.ExecuteReader()
                    If rdTotaux.Read() Then
                        ' SUM returns one row even when no care matches, and its NULLs read as
                        ' empty text, which Val turns into 0; columns are read by position in
                        ' SELECT order.
                        TxtCaisse4.Tag = Val(rdTotaux(0).ToString)
                        TotalEspeces = Val(rdTotaux(1).ToString)
                        TotalCIB = Val(rdTotaux(2).ToString)
                        TotalChq = Val(rdTotaux(3).ToString)
                    End If
                End Using
            End Using
        End Using

        ' On rempli les champs d'information
        Dim resultGeneral As Decimal
        ' The general total is kept in the tag as N0 text, so 12500 becomes "12,500" or "12 500"
        ' depending on the current culture.
        If Decimal.TryParse(TxtCaisse4.Tag, resultGeneral) Then
            TxtCaisse4.Tag = resultGeneral.ToString("N0")
        End If
        Dim resultEspeces As Decimal
        If Decimal.TryParse(TotalEspeces, resultEspeces) Then
            TotalEspeces = resultEspeces.ToString("N0")
        End If
        ' Faire le même traitement pour TotalCIB et TotalChq
        Dim resultCIB As Decimal
        If Decimal.TryParse(TotalCIB, resultCIB) Then
            TotalCIB = resultCIB.ToString("N0")
        End If

        Dim resultChq As Decimal
        If Decimal.TryParse(TotalChq, resultChq) Then
            TotalChq = resultChq.ToString("N0")
        End If
        ' The breakdown goes into LblInfosTTL.Tag, not its Text; under an English culture, 8000
        ' cash, 3000 CIB and 1500 cheque give "Espèce : 8,000 ... CIB : 3,000 ... Chèque : 1,500".
        Dim ci As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture
        Dim decTotalEspeces As Decimal = CDec(TotalEspeces)
        Dim decTotalCIB As Decimal = CDec(TotalCIB)
        Dim decTotalChq As Decimal = CDec(TotalChq)
        LblInfosTTL.Tag = "Espèce : " & decTotalEspeces.ToString("N0", ci) & vbTab & "     CIB : " & decTotalCIB.ToString("N0", ci) & vbTab & "     Chèque : " & decTotalChq.ToString("N0", ci)
        ' The row checks depend on detail-view columns (10 agent, 7 Reste), so in the other views
        ' both labels and the counter stay at their cleared values.
        If MenuV1.Checked = True Then
            ' Calcul des soins non encaissés 
            For RW As Integer = 1 To FlexCaisse.Rows - 1
                ' A row with no agent counts as a care not yet cashed.
                If Trim(FlexCaisse.TextMatrix(RW, 10)) = "" Then TtlNonEncaiss += 1
                ' A negative Reste, such as -500, counts as one payment above the total cost.
                If Val(FlexCaisse.TextMatrix(RW, 7)) < 0 Then TtlVersSup += 1
            Next
            If TtlNonEncaiss > 0 Then LblInfosSoin.Text = TtlNonEncaiss & " Soins non encaissés."
            ' TxtCaisse6 always receives the count, zero included, while the warning only appears
            ' when it is positive.
            TxtCaisse6.Text = TtlVersSup.ToString
            If TtlVersSup > 0 Then LblInfosAAnom.Text = "Des encaissements supérieurs au coût total!"
        End If
    End Sub

    Private Sub FlexCaisseRef()
        With FlexCaisse
            ' Scrolls back to the top and shows the data row count without the header: a grid with
            ' 26 rows displays 25.
            .TopRow = 0
            TxtCaisse5.Text = .Rows - 1
            ' With no columns there is nothing to lay out, but the row count above has already
            ' been updated.
            If .Cols = 0 Then Exit Sub
            ' Amounts get no ColFormat: the DrawCellMode handlers format them, and Val (there, in
            ' CaisseInfos and in the row menu) must read the plain text.
            For i As Integer = 0 To .Cols - 1
                ' Alignment 4 centres every header cell; 7, used below, right-aligns the amount
                ' columns.
                .FixedAlignment(i) = 4
            Next
            If MenuV1.Checked Then
                ' Column indices follow LoadCaisse's SELECT: num(0), patient, trt, step, med, total,
                ' vers, Reste, Totelrest, heure, agent, then codep(11), num0, modif, oldnum(14).
                .ColHidden(0) = True
                ' Columns 11 to 14 stay in the grid while hidden; BonVersCmd still reads the
                ' patient code from column 11.
                For i As Integer = 11 To 14
                    .ColHidden(i) = True
                Next
                ' Widths are fractions of the current form width, recomputed on each call: a
                ' 1400-pixel form gives 238 for Patient (0.17) and 98 for Coût total (0.07).
                .TextMatrix(0, 1) = "Patient" : .ColWidth(1) = Me.Width * 0.17
                .TextMatrix(0, 2) = "Soin" : .ColWidth(2) = Me.Width * 0.17
                .TextMatrix(0, 3) = "Étape" : .ColWidth(3) = Me.Width * 0.1
                .TextMatrix(0, 4) = "Médecin" : .ColWidth(4) = Me.Width * 0.1
                .TextMatrix(0, 5) = "Coût total" : .ColWidth(5) = Me.Width * 0.07 : .ColAlignment(5) = 7
                .TextMatrix(0, 6) = "Versement" : .ColWidth(6) = Me.Width * 0.08 : .ColAlignment(6) = 7
                .TextMatrix(0, 7) = "Reste" : .ColWidth(7) = Me.Width * 0.07 : .ColAlignment(7) = 7
                .TextMatrix(0, 8) = "Reste global" : .ColWidth(8) = Me.Width * 0.07 : .ColAlignment(8) = 7
                .TextMatrix(0, 9) = "Heure" : .ColWidth(9) = Me.Width * 0.05
                .TextMatrix(0, 10) = "Agent" : .ColWidth(10) = Me.Width * 0.07
            ElseIf MenuV2.Checked Then
                ' The aggregate view has four columns starting at 0, so column 0 is visible and
                ' titled here.
                .TextMatrix(0, 0) = "Agent" : .ColWidth(0) = Me.Width * 0.2
                .TextMatrix(0, 1) = "Médecin" : .ColWidth(1) = Me.Width * 0.2
                .TextMatrix(0, 2) = "Total versé" : .ColWidth(2) = Me.Width * 0.15 : .ColAlignment(2) = 7
                .TextMatrix(0, 3) = "Date" : .ColWidth(3) = Me.Width * 0.12
            Else
                ' Pivot: Med, one column per agent, Total last.
                .TextMatrix(0, 0) = "Médecin" : .ColWidth(0) = Me.Width * 0.2
                ' The number of agent columns depends on the data, so every column after Médecin,
                ' Total included, gets the same width and right alignment while keeping its loaded
                ' header text.
                For i As Integer = 1 To .Cols - 1
                    .ColWidth(i) = Me.Width * 0.1 : .ColAlignment(i) = 7
                Next
            End If
        End With
    End Sub

    Private Sub FrmCaisse_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = FrmMain.Icon
        KeyPreview = True

        ' Activer le double buffering pour réduire l'effet de flou
        Me.DoubleBuffered = True
        EnableDoubleBuffering(FlexCaisse)
        EnableDoubleBuffering(PnlGridContainer)
        EnableDoubleBuffering(PnlFilterCard)
        EnableDoubleBuffering(PX3)
        EnableDoubleBuffering(PX4)
        EnableDoubleBuffering(PX5)
        EnableDoubleBuffering(FL2)

        ' Appliquer le thème sombre
        DarkTheme.ApplyDarkTheme(Me)

        RoundButton(CmdRef)
        RoundButton(CmdBon)
        RoundButton(CmdJrl)
        RoundButton(CMDCfg)
        RoundButton(CmdPrv)
        RoundButton(BtnFermer)
        RoundButton(BtnViewCaisse)
        RoundButton(BtnViewAgent)
        RoundButton(BtnViewMed)

        TxtCaisse1.Value = Date.Today
        ' The ticket option defaults to checked and keeps that value when the INI entry is missing
        ' or unreadable, because any exception from ReadINI or its conversion is ignored.
        OpsTK.Checked = True
        Try
            OpsTK.Checked = ReadINI(PublicVar.LocalINI, "Print", "BV")
        Catch ex As Exception
        End Try
        'Style de la vue caisse (paires/impaires ou simple)
        UpdateViewButtonsStyle()
        AjusterLargeurPX1()
        LoadCaisse()
        IsDarkMode()

        ' User type 1 always keeps the date picker; other users may change the day only when
        ' BackCaisse is true.
        If UserType <> 1 Then TxtCaisse1.Enabled = BackCaisse
    End Sub

    Private Sub IsDarkMode()
        If IsDark Then Label7.BackColor = DarkTheme.PanClr : BackColor = DarkTheme.PanClr
    End Sub

    Private Sub CmdPlanning_Click(sender As Object, e As EventArgs)
        FrmRDV.Show()
        FrmRDV.Focus()
        ' Closing fires FrmCaisse_Closing, which also shows and focuses FrmPat.
        Me.Close()
    End Sub

    Private Sub CmdOpenPat_Click(sender As Object, e As EventArgs)
        FrmPat.Show()
        FrmPat.Focus()
        Me.Close()
    End Sub

    Private Sub FrmCaisse_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' For user type 6, closing this form ends the whole application at once; every other user
        ' returns to the patient form.
        If UserType = 6 Then End
        FrmPat.Show()
        FrmPat.Focus()
    End Sub

    Private Sub CmdRef_Click(sender As Object, e As EventArgs) Handles CmdRef.Click
        LoadCaisse()
    End Sub

    Private Sub FlexCaisse_Click(sender As Object, e As EventArgs) Handles FlexCaisse.Click

        ' FD and TD both pass through the FDT text format before being compared in the edit rule
        ' below.
        Dim FD As Date = TxtCaisse1.Value.ToString(PublicVar.FDT)
        Dim TD As Date = Date.Now.Date.ToString(PublicVar.FDT)

        With FlexCaisse
            ' Editing is switched off at every click and re-enabled only on the Versement column
            ' when the rule below holds.
            .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone
            ' Valider que les conditions suivantes : l'Utilisateur type 3 doit être le propriétaire du soin 
            '   et la date du Soin doit correspondre à la date du jour 
            '   ou la Date du bon doit avoir un reste à Vers supérieur à 0 
            '   ou LockModifVers ne doit pas être coché 
            '           alors on autorise la modification
            If .Row >= 0 AndAlso .Col = 6 Then
                ' Any user type other than 3 may edit. Type 3 must be on today's date and either
                ' the payment is still 0, or LockModifVers is off and the row's agent (column 10)
                ' is that user; a past day's row is therefore always locked for type 3. MouseRow
                ' and Row agree because BeforeMouseDown has already moved Row there.
                If UserType <> 3 OrElse (FD = TD AndAlso (Val(.TextMatrix(.MouseRow, 6)) = 0 OrElse (Not PublicVar.LockModifVers AndAlso .TextMatrix(.Row, 10) = PublicVar.UserName))) Then
                    .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
                End If
            End If
        End With

    End Sub

    Private Sub CmdJrl_Click(sender As Object, e As EventArgs) Handles CmdJrl.Click
        Try
            ' The journal menu opens just under the button's bottom-left corner.
            MenuJournal.Show(CmdJrl, New Point(0, CmdJrl.Height))
        Catch ex As Exception
            MessageBox.Show("Erreur lors de l'affichage du menu: " & ex.Message, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub CmdBon_Click(sender As Object, e As EventArgs) Handles CmdBon.Click
        BonVersCmd()
    End Sub

    Public Sub BonVersCmd()
        Try
            ' The ticket printer must be installed and named; the installed check runs before the
            ' empty-name check.
            If Not IsPrinterInstalled(PublicVar.TKPrinter) Then
                MsgBox("Aucune imprimante ticket sélectionnée !", CType(-2147221504, MsgBoxStyle))
                Exit Sub
            End If
            ' Vérification si aucun imprimante n'est sélectionnée
            If PublicVar.TKPrinter = "" Then
                MsgBox("Aucun imprimante Ticket sélectionnée !", CType(-2147221504, MsgBoxStyle))
                Exit Sub
            End If
            ' Row 0 is the header, so nothing prints until a data row is selected.
            If FlexCaisse.Row < 1 Then Exit Sub
            Dim CodeP As String = FlexCaisse.TextMatrix(FlexCaisse.Row, 11)
            Dim FD As Date = TxtCaisse1.Value

            ' Déclarations des variables avant le bloc de connexion
            Dim SsqlDelete As String
            ' Delete and insert share one transaction; TABLOCKX holds an exclusive lock on BonVers
            ' until commit, so the read-back sees only this patient's lines even if another
            ' workstation prints meanwhile. CoutVersReste supplies each care's total and remaining
            ' balance, matched on num0 and patient code, and the LEFT joins keep care rows with no
            ' match.
            SsqlDelete = "
                                DELETE FROM BonVers WITH (TABLOCKX);
                                INSERT INTO BonVers
                                SELECT 
                                    CONCAT(Patient.patient, ' - ', Patient.code),
                                    dbo.Soins.trt,
                                    dbo.CoutVersReste.Total,
                                    Soins.vers,
                                    dbo.CoutVersReste.Reste
                                FROM dbo.Soins
                                LEFT OUTER JOIN dbo.CoutVersReste 
                                    ON dbo.Soins.num0 = dbo.CoutVersReste.num0
                                    AND Soins.codep = CoutVersReste.codep
                                LEFT OUTER JOIN dbo.Patient 
                                    ON dbo.Soins.codep = dbo.Patient.code
                                WHERE Soins.codeP = @CodeP
                                  AND Soins.dates = @Date
                                  AND Soins.del = 0"

            Dim dt As New DataTable()
            Using cnn As New SqlConnection(PublicVar.DataSRC)
                cnn.Open()
                Using tr As SqlTransaction = cnn.BeginTransaction()
                    Using cmdInsert As New SqlCommand(SsqlDelete, cnn, tr)
                        cmdInsert.Parameters.AddWithValue("@CodeP", CodeP)
                        cmdInsert.Parameters.AddWithValue("@Date", FD.ToString(PublicVar.FDT))
                        cmdInsert.ExecuteNonQuery()
                    End Using
                    Using da As New SqlDataAdapter("SELECT * FROM BonVers", cnn)
                        ' SqlClient rejects a command on a connection with an open local
                        ' transaction unless the command carries that transaction.
                        da.SelectCommand.Transaction = tr
                        da.Fill(dt)
                    End Using
                    tr.Commit()
                End Using
            End Using

            Dim Maintenant As String = Now.ToString(PublicVar.FDT)
            Dim DateNexRDV As String = "Votre prochaine RDV : " & PatNexRDV(CodeP)
            Dim Logo As String = System.Windows.Forms.Application.StartupPath & "\logo.png"

            Dim Impression As New BonVersReportPrinter(dt, Maintenant, DateNexRDV, Logo, PublicVar.TKPrinter, CInt(PublicVar.TKMrgLeft), CInt(TkMrgTop))

            ' TKType 0 prints an A6 page and 1 a ticket; Val turns empty or non-numeric text into
            ' 0, which selects A6.
            Select Case Val(PublicVar.TKType)
                Case 0
                    Impression.PrintA6()
                Case 1
                    Impression.PrintTicket()
                Case Else
                    MsgBox("Type de rapport non reconnu !")
            End Select

        Catch ex As Exception
            ' Any failure, from the SQL to the printing, ends in this message and leaves the form
            ' usable.
            MsgBox("Erreur : " & ex.Message)
        End Try
    End Sub

    Private Sub LoadLists()
        ' The flag stays raised while both combos are rebound and is cleared in Finally even if a
        ' query throws.
        isUpdatingFilters = True
        Try
            Dim FD As Date = TxtCaisse1.Value
            Dim s As Object

            ' Lists the distinct doctors with non-deleted care on the chosen day, with the date
            ' inlined as FDT text.
            ConnDT(PublicVar.DataSRC, "Select Distinct med from Soins where dates='" & FD.ToString(PublicVar.FDT) & "' and del=0 Order by med")
            Dim MD As New SqlDataAdapter(CMD)
            Dim DT1 As New DataTable
            MD.Fill(DT1)
            With TxtCaisse2
                ' The typed filter is saved and put back because rebinding and SelectedIndex -1
                ' clear the displayed text; a value absent from the new day's list is kept as
                ' typed.
                s = .Text
                .DataSource = DT1
                .DisplayMember = "med"
                .SelectedIndex = -1
                .Refresh()
                .Text = s
            End With
            ConnDT(PublicVar.DataSRC, "Select Distinct agent from Soins where dates='" & FD.ToString(PublicVar.FDT) & "'  and del=0 Order by agent")
            Dim MD1 As New SqlDataAdapter(CMD)
            Dim DT2 As New DataTable
            MD1.Fill(DT2)
            With TxtCaisse3
                s = .Text
                .DataSource = DT2
                .DisplayMember = "agent"
                .SelectedIndex = -1
                .Refresh()
                .Text = s
            End With
        Finally
            isUpdatingFilters = False
        End Try
    End Sub

    Private Sub FlexCaisse_BeforeMouseDown(sender As Object, e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles FlexCaisse.BeforeMouseDown
        ' Non-admins lose delete and modify in the context menu; nothing in this handler enables
        ' them again.
        If UserType <> 1 Then
            MenuCaisseDel.Enabled = False
            MenuCaisseMod.Enabled = False
        End If
        With FlexCaisse
            ' Selecting the cell under the mouse before the click makes FlexCaisse.Row the target
            ' for the Click rule and every menu handler.
            .Row = .MouseRow
            .Col = .MouseCol
        End With

        ' The header row and clicks outside any row (MouseRow below 1) open no menu.
        If FlexCaisse.Row >= 1 Then
            If e.Button = MouseButtons.Right Then
                ' Both submenus are cleared and rebuilt on each right-click, so they follow the
                ' current lists without duplicate items.
                MenuModMed.DropDownItems.Clear()
                For Each ListItem As String In PublicVar.ListMeds
                    Dim menuI As New ToolStripMenuItem() With {
                        .Text = ListItem,
                        .Name = "mnuItemModMed"
                    }
                    MenuModMed.DropDownItems.Add(menuI)
                    AddHandler menuI.Click, AddressOf MenuItemModmed_Clicked
                Next
                With MenuModAgent
                    .DropDownItems.Clear()
                    ' Only profiles of type 3 are offered as agents.
                    SSQL = "Select nom from profils where type=3 order by nom"
                    ConnDT(PublicVar.DataSRC, SSQL)
                    Dim MD As New SqlDataAdapter(CMD)
                    Dim DT As New DataTable
                    MD.SelectCommand = CMD
                    MD.Fill(DT)
                    For Each row As DataRow In DT.Rows
                        Dim menuI As New ToolStripMenuItem() With {
                            .Text = row("nom"),
                            .Name = "mnuItemAgent"
                        }
                        .DropDownItems.Add(menuI)
                        AddHandler menuI.Click, AddressOf MnuItemAgent_Clicked
                    Next
                End With
                ' The menu opens at the mouse position in screen coordinates.
                MenuCaisse.Show(System.Windows.Forms.Control.MousePosition.X, System.Windows.Forms.Control.MousePosition.Y)
            End If
        End If

    End Sub

    Private Sub MnuItemAgent_Clicked(sender As Object, e As EventArgs)
        ' Column 0 holds the care's num; an empty or non-numeric cell gives Val 0 and skips the
        ' update.
        Dim idts As String = FlexCaisse.TextMatrix(FlexCaisse.Row, 0)
        If Val(idts.ToString) <> 0 Then
            Dim mnu1 = TryCast(sender, ToolStripMenuItem)
            If mnu1 IsNot Nothing Then
                SSQL = "Update Soins set Agent=@Agent Where num=@Num"
                Using cn As New SqlConnection(PublicVar.DataSRC)
                    Using CMD As New SqlCommand(SSQL, cn)
                        CMD.Parameters.AddWithValue("@Agent", mnu1.Text)
                        CMD.Parameters.AddWithValue("@Num", idts)
                        cn.Open()
                        CMD.ExecuteNonQuery()
                    End Using
                End Using
                ' The agent cell is updated in place instead of reloading, so selection and scroll
                ' position are kept.
                FlexCaisse.TextMatrix(FlexCaisse.Row, 10) = mnu1.Text

            End If
        End If
    End Sub

    Private Sub PaiEspc_Click(sender As Object, e As EventArgs) Handles PaiEspc.Click
        'Tag = 0 --> Espèce
        TypeVers(0, FlexCaisse.TextMatrix(FlexCaisse.Row, 0))
        ' FlexCaisseRef applies the column layout again after the reload done inside TypeVers.
        Call FlexCaisseRef()
    End Sub

    Private Sub PaiCIB_Click(sender As Object, e As EventArgs) Handles PaiCIB.Click
        'Tag = 1 --> CIB
        TypeVers(1, FlexCaisse.TextMatrix(FlexCaisse.Row, 0))
        Call FlexCaisseRef()
    End Sub
    Private Sub ChéqueToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChéqueToolStripMenuItem.Click
        'tag = 2 --> Chèque
        TypeVers(2, FlexCaisse.TextMatrix(FlexCaisse.Row, 0))
        Call FlexCaisseRef()
    End Sub

    Private Sub TypeVers(T As Integer, NS As Integer)
        ' oldnum is the payment type CaisseInfos sums by; T=1 with NS=42 marks care 42 as paid by
        ' CIB.
        SSQL = "Update Soins Set oldnum=" & T & " Where num=" & NS
        Using cn As New SqlConnection(PublicVar.DataSRC)
            Using CMD As New SqlCommand(SSQL, cn)
                cn.Open()
                CMD.ExecuteNonQuery()
            End Using
        End Using
        With FlexCaisse
            ' Count, scroll and selection go back to the top before LoadCaisse rebuilds the grid.
            TxtCaisse5.Text = .Rows - 1
            .TopRow = 0
            .Row = 0
        End With
        LoadCaisse()
    End Sub

    Private Sub BonDeVersementToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BonDeVersementToolStripMenuItem.Click
        ' This menu entry and CmdBon print the same bon for the selected row.
        BonVersCmd()
    End Sub
End Class
