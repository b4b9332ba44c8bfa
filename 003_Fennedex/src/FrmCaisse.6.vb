' Handles the actions around the cash grid FlexCaisse: printing a daily journal, editing,
' cancelling and soft-deleting care payments, switching views, hover tooltips and sending to
' WhatsApp. Every write runs a parameterised command against PublicVar.DataSRC and then calls
' LoadCaisse, so the grid is rebuilt from the database after each change. Row handlers read cells
' by fixed column positions: 0 holds the care number, 11 the patient code, 12 num0, 16 the payment
' number, 5 the cost and 6 the payment. The date picker TxtCaisse1 serves both as the list filter
' and as the date that update and delete statements match on.
Imports System.IO

Partial Public Class FrmCaisse
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns a stored time into "HH:mm". A TimeSpan such as "08:30:00" gives "08:30", and because
    ''' only the hour component is kept, "1.02:30" gives "02:30". Text with a date part falls to
    ''' DateTime parsing. Anything unparsable is cut to its first five characters, so "abcdefg"
    ''' gives "abcde", and shorter text comes back unchanged. Blank or Nothing gives "".
    ''' </summary>
    Private Function FormatHeure(rawH As String) As String
        If String.IsNullOrWhiteSpace(rawH) Then Return ""

        Dim parsed As TimeSpan
        If TimeSpan.TryParse(rawH, parsed) Then
            Return parsed.ToString("hh\:mm")
        End If

        Dim inner As DateTime
        If DateTime.TryParse(rawH, inner) Then
            Return inner.ToString("HH:mm")
        End If

        If rawH.Length >= 5 Then
            Return rawH.Substring(0, 5)
        End If

        Return rawH
    End Function
    Private Sub MenujournalR_Click(sender As Object, e As EventArgs) Handles MenujournalR.Click
        ' --- Sélection des filtres actifs ---
        Dim selectedDate As Date = TxtCaisse1.Value.ToString(PublicVar.FDT)

        ' --- Construction de la requête SQL ---
        PublicVar.SSQL = "SELECT  format(dbo.Soins.dates,'dd/MM/yyy'), dbo.Soins.med, dbo.Soins.typess, dbo.Soins.trt, COUNT(dbo.Soins.trt) AS QteTrt, SUM(dbo.Vers.vers) AS TotalVers, vers.agent
                    FROM   dbo.Soins INNER JOIN  dbo.Vers ON dbo.Soins.num = dbo.Vers.numsoins
                    Where vers.datev ='" & selectedDate.ToString(PublicVar.FDT) & "' And vers.agent = @agent And vers.del=0
                    Group by format(dbo.Soins.dates,'dd/MM/yyy'), dbo.Soins.typess, dbo.Soins.trt, dbo.Soins.med,vers.agent"

        ' --- Récupération depuis SQL ---
        Dim dt As New DataTable()
        Using sqlConn As New SqlClient.SqlConnection(PublicVar.DataSRC)
            Using sqlDa As New SqlClient.SqlDataAdapter(PublicVar.SSQL, sqlConn)
                ' The agent comes from the TxtCaisse3 filter text as a bound parameter.
                sqlDa.SelectCommand.Parameters.AddWithValue("@agent", TxtCaisse3.Text)
                sqlDa.Fill(dt)
            End Using
        End Using

        ' --- Vérification si aucune donnée ---
        If dt.Rows.Count = 0 Then
            MsgBox("Aucune donnée trouvée pour cette date et cet agent.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The report gets the raw picker and agent texts as headings, and the A4 printer named in
        ' PublicVar.
        Dim printer = New JournalReportPrinter(dt, TxtCaisse1.Text, TxtCaisse3.Text, PublicVar.A4Printer)
        printer.Print()

    End Sub

    Private Sub TxtCaisse1_ValueChanged(sender As Object, e As EventArgs) Handles TxtCaisse1.ValueChanged
        ' While isUpdatingFilters is set, filter changes don't reload the grid, so setting several
        ' filters in code doesn't rebuild it once per control.
        If isUpdatingFilters Then Exit Sub
        LoadCaisse()
    End Sub

    Private Sub TxtCaisse2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TxtCaisse2.SelectedIndexChanged
        If isUpdatingFilters Then Exit Sub
        LoadCaisse()
    End Sub

    Private Sub TxtCaisse3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TxtCaisse3.SelectedIndexChanged
        If isUpdatingFilters Then Exit Sub
        LoadCaisse()
    End Sub

    Private Sub MenuCaisseCancelVers_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuCaisseCancelVers.Click
        ' Only user types 1, 3 and 12 may cancel a payment; for everyone else the click does
        ' nothing.
        If PublicVar.UserType = 1 Or PublicVar.UserType = 3 Or PublicVar.UserType = 12 Then
            If (MsgBox("Voulez vous annuler ce paiement ?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical) = MsgBoxResult.No) Then Exit Sub

            Dim SelectedRow As Integer
            SelectedRow = FlexCaisse.Row
            ' Cancelling zeroes the amount of the Vers row identified by grid column 16 instead of
            ' deleting the row.
            PublicVar.SSQL = "Update vers set vers=0 where vers.num = @num"
            Using conn As New SqlClient.SqlConnection(PublicVar.DataSRC)
                Using comm As New SqlClient.SqlCommand(PublicVar.SSQL, conn)
                    comm.Parameters.AddWithValue("@num", FlexCaisse.TextMatrix(SelectedRow, 16))
                    conn.Open()
                    comm.ExecuteNonQuery()
                End Using
            End Using

            ' After the update, a line is appended to a shared log on the server. It holds the
            ' time, the user and then every visible column of the row. The header ends with "*"
            ' and each value adds its own "*", so values "A","B" give "time*user**A*B".
            ' StreamWriter with append True creates the file if it is missing.
            Dim Datas As String = "\\" & PublicVar.ServerName & "\SmartClinic\del\CancelCst.txt"
            Dim StrTst As String = Now & "*" & PublicVar.UserName & "*"
            For i As Integer = 0 To FlexCaisse.Cols - 1
                If FlexCaisse.ColHidden(i) = False Then
                    StrTst = StrTst & "*" & FlexCaisse.TextMatrix(SelectedRow, i).ToString
                End If
            Next
            StrTst = StrTst & vbCrLf
            Dim sw As New StreamWriter(Datas, True)
            sw.Write(StrTst)
            sw.Close()

            LoadCaisse()
        End If
    End Sub
    Private Sub MenuCaisseCancelDel_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Function SoinEnATT()
        ' Assigning to the function name builds the return value: a heading line followed by one
        ' "doctor   count" line per doctor. Each count covers waiting entries not yet done whose
        ' arrival date is today.
        SoinEnATT = "Soins en attente :" & vbCrLf
        PublicVar.SSQL = "select concat(med , '   ' ,  count(num)) from attente where done=0 and CONVERT(date, hin) = CONVERT(date, GETDATE())
                group by med "
        ' The results are read through PublicVar.RD after Module1.Conn is called with the query.
        Module1.Conn(PublicVar.DataSRC, PublicVar.SSQL)
        While PublicVar.RD.Read
            SoinEnATT = SoinEnATT & PublicVar.RD(0) & vbCrLf
        End While
    End Function

    Private Sub MenuModVers_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuModVers.Click
        ' --- Récupération des valeurs actuelles ---
        Dim selectedNum As String = FlexCaisse.TextMatrix(FlexCaisse.Row, 0)
        Dim selectedDate As DateTime = TxtCaisse1.Value

        ' --- Vérification que l'utilisateur a bien sélectionné une ligne valide ---
        If Val(selectedNum.ToString) = 0 Then Exit Sub
        ' The input box is prefilled with the current payment from column 6. Cancel and an empty
        ' answer both return "", which aborts.
        Dim nVS As String = FlexCaisse.TextMatrix(FlexCaisse.Row, 6)
        Dim newVers As String = InputBox("Saisissez le montant du versement : ", "Modifier le versement", nVS)
        If (newVers = "") Then Exit Sub
        ' The update matches both the care number and the filter date. A care whose date differs
        ' from TxtCaisse1 is left unchanged. The modif column records who changed the payment.
        PublicVar.SSQL = "update Soins set vers=@vers, modif=@modif where soins.num=@num and dates=@dates"
        Using conn As New SqlClient.SqlConnection(PublicVar.DataSRC)
            Using comm As New SqlClient.SqlCommand(PublicVar.SSQL, conn)
                comm.Parameters.AddWithValue("@vers", newVers)
                comm.Parameters.AddWithValue("@modif", "Vers par " & PublicVar.UserName)
                comm.Parameters.AddWithValue("@num", selectedNum)
                comm.Parameters.AddWithValue("@dates", selectedDate.ToString(PublicVar.FDT))
                conn.Open()
                comm.ExecuteNonQuery()
            End Using
        End Using
        LoadCaisse()
    End Sub

    Private Sub MenuModeDate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuModeDate.Click
        Try
            ' --- Récupération des valeurs actuelles ---
            Dim selectedNum As String = FlexCaisse.TextMatrix(FlexCaisse.Row, 0)
            Dim selectedDate As DateTime = TxtCaisse1.Value

            ' --- Vérification que l'utilisateur a bien sélectionné une ligne valide ---
            If Val(selectedNum.ToString) = 0 Then Exit Sub
            ' The input box text is converted to Date on assignment. Invalid or empty text raises
            ' an exception, which the Catch below shows as a message.
            Dim newDate As Date = InputBox("Saisissez la date du versement : ", "Modifier la date", selectedDate)

            ' --- Vérifie si la nouvelle date est valide ---
            If Not IsDate(newDate) Then
                MsgBox("Date non valide !")
                Exit Sub
            End If
            ' The care is moved to the new date only where it currently carries the filter date.
            ' After LoadCaisse it may no longer appear in the list for that date.
            PublicVar.SSQL = "update Soins set dates=@newdates, modif=@modif where soins.num=@num and dates=@dates"
            Using conn As New SqlClient.SqlConnection(PublicVar.DataSRC)
                Using comm As New SqlClient.SqlCommand(PublicVar.SSQL, conn)
                    comm.Parameters.AddWithValue("@newdates", newDate.ToString(PublicVar.FDT))
                    comm.Parameters.AddWithValue("@modif", "Date par " & PublicVar.UserName)
                    comm.Parameters.AddWithValue("@num", selectedNum)
                    comm.Parameters.AddWithValue("@dates", selectedDate.ToString(PublicVar.FDT))
                    conn.Open()
                    comm.ExecuteNonQuery()
                End Using
            End Using
            LoadCaisse()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub MenuModCout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuModCout.Click
        ' --- Récupération des valeurs actuelles ---
        Dim selectedNum As String = FlexCaisse.TextMatrix(FlexCaisse.Row, 12)

        ' --- Vérification que l'utilisateur a bien sélectionné une ligne valide ---
        If Val(selectedNum.ToString) = 0 Then Exit Sub
        Dim nVS As String = FlexCaisse.TextMatrix(FlexCaisse.Row, 5)
        Dim newCout As String = InputBox("Saisissez le coût total : ", "Modifier le coût", nVS)
        If (newCout = "") Then Exit Sub
        PublicVar.SSQL = "update Soins set cout=@cout, modif=@modif where soins.num0=@num"
        Using conn As New SqlClient.SqlConnection(PublicVar.DataSRC)
            Using comm As New SqlClient.SqlCommand(PublicVar.SSQL, conn)
                comm.Parameters.AddWithValue("@cout", newCout)
                comm.Parameters.AddWithValue("@modif", "cout par " & PublicVar.UserName)
                comm.Parameters.AddWithValue("@num", selectedNum)
                conn.Open()
                comm.ExecuteNonQuery()
            End Using
        End Using
        LoadCaisse()
    End Sub

    Private Sub MenuCaisseDel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuCaisseDel.Click
        ' Only user type 1 may delete.
        If Not (PublicVar.UserType <> 1) Then
            ' Confirmation is asked first, but the follow-up check runs before the answer is used.
            ' A care with live follow-ups is refused even if the user answered Yes.
            Dim Rep As MsgBoxResult = MsgBox("Voulez vous supprimer cet enregistrement ?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical)
            Dim SoinNum As String = FlexCaisse.TextMatrix(FlexCaisse.Row, 0)
            If ExistSuit(SoinNum) Then
                MsgBox("Ce soin contient un ou plusieurs suites de soins, impossible de supprimer ce soins sans supprimer les suites.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            If Rep = MsgBoxResult.No Then Exit Sub
            Dim detailsSoin As String = PublicVar.UserName
            ' Every column of the row, prefixed with the user name and separated by " | ", goes to
            ' SaveDeleted before the soft delete.
            With FlexCaisse
                For i As Integer = 0 To .Cols - 1
                    detailsSoin = detailsSoin & " | " & .TextMatrix(.Row, i)
                Next
                SaveDeleted("Soin", detailsSoin)
            End With
            Dim NewDates As Date = TxtCaisse1.Value
            Dim CodeDecharge As String = FlexCaisse.TextMatrix(FlexCaisse.Row, 11)
            If Val(SoinNum) <> 0 Then
                ' This is a soft delete (del=1) matched on care number, patient code from column
                ' 11 and the filter date. Deleted rows stay in the table and are excluded by
                ' queries that filter on del.
                PublicVar.SSQL = "UPDATE SOINS set del=1 where " &
                "num=@num And codep=@codep And dates=@dates"
                Using conn As New SqlClient.SqlConnection(PublicVar.DataSRC)
                    Using comm As New SqlClient.SqlCommand(PublicVar.SSQL, conn)
                        comm.Parameters.AddWithValue("@num", SoinNum)
                        comm.Parameters.AddWithValue("@codep", CodeDecharge)
                        comm.Parameters.AddWithValue("@dates", NewDates.ToString(PublicVar.FDT))
                        conn.Open()
                        comm.ExecuteNonQuery()
                    End Using
                End Using
                LoadCaisse()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True when at least one non-deleted care names N as its num0 but is not N itself. For
    ''' care 10, a follow-up with num0=10 and num=11 counts, while care 10's own row (num0=10,
    ''' num=10) does not.
    ''' </summary>
    Private Function ExistSuit(N) As Boolean
        ExistSuit = False
        PublicVar.SSQL = "Select * from soins where num0=@n And num<>@n And del=0"
        Using conn As New SqlClient.SqlConnection(PublicVar.DataSRC)
            Using comm As New SqlClient.SqlCommand(PublicVar.SSQL, conn)
                comm.Parameters.AddWithValue("@n", N)
                conn.Open()
                Using rd As SqlClient.SqlDataReader = comm.ExecuteReader()
                    ' HasRows is enough here; the rows themselves are never read.
                    If rd.HasRows Then
                        ExistSuit = True
                    End If
                End Using
            End Using
        End Using
    End Function

    Private Sub MenuV1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuV1.Click
        ' The three view menu items behave as a radio group: each handler checks its own item,
        ' clears the other two, restyles the buttons and reloads the grid in that view.
        MenuV1.Checked = True
        MenuV2.Checked = False
        MenuV3.Checked = False
        UpdateViewButtonsStyle()
        LoadCaisse()
    End Sub

    Private Sub MenuV2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuV2.Click
        MenuV1.Checked = False
        MenuV2.Checked = True
        MenuV3.Checked = False
        UpdateViewButtonsStyle()
        LoadCaisse()
    End Sub

    Private Sub MenuV3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuV3.Click
        MenuV1.Checked = False
        MenuV2.Checked = False
        MenuV3.Checked = True
        UpdateViewButtonsStyle()
        LoadCaisse()
    End Sub

    Private Sub BtnViewCaisse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnViewCaisse.Click
        ' Each toolbar button reuses its menu handler, so the button and the menu item always
        ' switch to the same view.
        MenuV1_Click(sender, e)
    End Sub
    Private Sub BtnViewAgent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnViewAgent.Click
        MenuV2_Click(sender, e)
    End Sub
    Private Sub BtnViewMed_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnViewMed.Click
        MenuV3_Click(sender, e)
    End Sub
    Private Sub UpdateViewButtonsStyle()
        ' The button of the checked view is filled in blue with a bold white font, and the other
        ' buttons are reset to white with slate text.
        If MenuV1.Checked Then
            BtnViewCaisse.BackColor = Drawing.Color.FromArgb(2, 132, 199)
            BtnViewCaisse.ForeColor = Drawing.Color.White
            BtnViewCaisse.Font = New Drawing.Font("Segoe UI", 9, Drawing.FontStyle.Bold)
        Else
            BtnViewCaisse.BackColor = Drawing.Color.White
            BtnViewCaisse.ForeColor = Drawing.Color.FromArgb(71, 85, 105)
            BtnViewCaisse.Font = New Drawing.Font("Segoe UI", 9, Drawing.FontStyle.Regular)
        End If
        If MenuV2.Checked Then
            BtnViewAgent.BackColor = Drawing.Color.FromArgb(2, 132, 199)
            BtnViewAgent.ForeColor = Drawing.Color.White
            BtnViewAgent.Font = New Drawing.Font("Segoe UI", 9, Drawing.FontStyle.Bold)
        Else
            BtnViewAgent.BackColor = Drawing.Color.White
            BtnViewAgent.ForeColor = Drawing.Color.FromArgb(71, 85, 105)
            BtnViewAgent.Font = New Drawing.Font("Segoe UI", 9, Drawing.FontStyle.Regular)
        End If
        If MenuV3.Checked Then
            BtnViewMed.BackColor = Drawing.Color.FromArgb(2, 132, 199)
            BtnViewMed.ForeColor = Drawing.Color.White
            BtnViewMed.Font = New Drawing.Font("Segoe UI", 9, Drawing.FontStyle.Bold)
        Else
            BtnViewMed.BackColor = Drawing.Color.White
            BtnViewMed.ForeColor = Drawing.Color.FromArgb(71, 85, 105)
            BtnViewMed.Font = New Drawing.Font("Segoe UI", 9, Drawing.FontStyle.Regular)
        End If
    End Sub

    Private Sub FlexCaisse_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles FlexCaisse.DoubleClick
        ' User type 6 can't open a patient file from the grid.
        If PublicVar.UserType = 6 Then Exit Sub
        With FlexCaisse
            ' Row 0 is the header, so double-clicks there are ignored.
            If .Row < 1 Then Exit Sub

            ' Si vue = V1
            If MenuV1.Checked Then
                ' Opening the patient file works only in the V1 view. Clicks on column 0 or the
                ' payment column 6 are excluded, and the patient code must be present in column
                ' 11.
                If .Col <> 6 AndAlso .Col > 0 Then
                    Dim sCode As String = .TextMatrix(.Row, 11).Trim()
                    If sCode <> "" Then
                        ' CInt raises an exception if column 11 isn't numeric. The patient form is
                        ' loaded for that code, and the appointment form and this form are closed.
                        FrmPat.NPAT = CInt(sCode)
                        FrmRDV.Close()
                        FrmPat.Show()
                        FrmPat.Enabled = True
                        FrmPat.TimeOpen = Date.Now
                        FrmPat.LoadDosPat()
                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub FlexCaisse_MouseHoverCell(ByVal sender As Object, ByVal e As EventArgs) Handles FlexCaisse.MouseHoverCell
        With FlexCaisse
            .Cursor = Cursors.Default
            Dim r As Integer = .MouseRow
            Dim c As Integer = .MouseCol
            ' In data rows, hovering column 1 shows the file number from column 11 with a hand
            ' cursor. Anywhere else the tooltip is cleared.
            If r >= .FixedRows AndAlso c = 1 Then
                Dim dossierNum As String = "Dossier N° : " & .TextMatrix(r, 11)
                .Cursor = Cursors.Hand
                toolTip.SetToolTip(FlexCaisse, dossierNum)
            Else
                toolTip.SetToolTip(FlexCaisse, "")
            End If
        End With
    End Sub
    Private Sub PassV_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PassV.MouseDown
        ' Press and hold: on mouse down the real totals kept in the Tag properties are shown.
        TxtCaisse4.Text = TxtCaisse4.Tag
        LblInfosTTL.Text = LblInfosTTL.Tag
    End Sub

    Private Sub PassV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PassV.MouseUp
        ' On release the totals are masked again, except for user type 1, who keeps seeing them.
        If PublicVar.UserType <> 1 Then
            TxtCaisse4.Text = "*** ***"
            LblInfosTTL.Text = "*** ***"
        End If
    End Sub
    Private Sub CmdPrv_Click(sender As Object, e As EventArgs) Handles CmdPrv.Click
        Me.Close()
    End Sub

    Private Sub MenujournalSend_Click(sender As Object, e As EventArgs) Handles MenujournalSend.Click
        SendCaisseToMed(Trim(TxtCaisse2.Text), Nothing)
    End Sub

    Private Sub SendCaisseToMed(med, file)
        ' GetMedNum is called twice, once to store the number and once to test it. If the doctor
        ' has no number, nothing is sent.
        Dim medNum = GetMedNum(med)
        If IfProgramOpen("WhatsApp") = False Then MsgBox("WhatsApp n'est pas demarré sur votre PC!") : Exit Sub
        ' The first character of the stored number is dropped and "+213" is put in front, so
        ' "0XXXXXXXXX" becomes "+213XXXXXXXXX".
        If GetMedNum(med) <> "" Then AppSend.WhatsAppSend("+213" + Mid(medNum, 2, Len(medNum) - 1), "Historique" & vbCr & vbCrLf, file)
    End Sub

    Private Sub FlexCaisse_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FlexCaisse.MouseMove
        Dim currentRow As Integer = FlexCaisse.MouseRow

        ' The static lastRow keeps its value across calls. The tooltip is rebuilt only when the
        ' mouse enters a new row, not on every pixel of movement.
        Static lastRow As Integer = -1
        ' Over the header or outside the rows (MouseRow 0 or -1) the tooltip is hidden once, and
        ' the handler returns before the cursor is reset.
        If currentRow <= 0 Then
            If lastRow <> currentRow Then
                lastRow = currentRow
                PublicVar.myToolTip.Hide(FlexCaisse)
            End If

            Exit Sub
        End If

        If currentRow <> lastRow Then
            lastRow = currentRow
            PublicVar.myToolTip.Hide(FlexCaisse)

            ' Extraction des données
            Dim idSoin As String = ""
            Try
                ' The care id is read from column 12 only when the grid has more than five
                ' columns. Any read failure leaves it empty, which means no tooltip.
                If FlexCaisse.Cols > 5 Then idSoin = Convert.ToString(FlexCaisse.TextMatrix(currentRow, 12))
            Catch ex As Exception
                idSoin = ""
            End Try
            Dim tooltipText As String = ""
            If Not String.IsNullOrEmpty(idSoin) Then
                tooltipText = GetTooltipTextForRow(idSoin, FlexCaisse.TextMatrix(FlexCaisse.MouseRow, 11))
            End If
            If Not String.IsNullOrEmpty(tooltipText) AndAlso tooltipText <> "" Then
                ' The tooltip is shown just below and right of the pointer for five seconds.
                PublicVar.myToolTip.Show(tooltipText, FlexCaisse, e.X + 10, e.Y + 30, 5000)
            End If
        End If
        With FlexCaisse
            .Cursor = Cursors.Default
            ' Gestion du curseur "Main" pour la colonne 6
            If (.MouseRow >= 1) And (.MouseCol = 6) Then
                If Val(.TextMatrix(.MouseRow, 6)) = 0 Then .Cursor = Cursors.Hand
            End If
        End With
    End Sub
    Private Sub FlexCaisse_MouseLeave(sender As Object, e As EventArgs) Handles FlexCaisse.MouseLeave
        PublicVar.myToolTip.Hide(FlexCaisse)
    End Sub
End Class
