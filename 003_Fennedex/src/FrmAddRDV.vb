' Windows Forms dialog that creates, edits or deletes one appointment row in the SQL Server
' Planning table, shows the chosen patient's details, balance and treatment history, and pushes
' appointment data outward. On load it resets the fields, reads the appointment selected by NumRDV
' (or takes the patient preselected in FrmRDV when NumRDV is 0), then fills the patient panel
' through LoadPat, which also reruns whenever the patient number text changes. Saving runs an
' update-or-insert using the NH, ND and NumRDV values set by the opener, refreshes FrmRDV and then
' calls WebRDVSend; deleting records a trace and removes the row by number. Two background workers
' copy a doctor's appointments to a MySQL table and to a JSON file uploaded over FTP. The
' remaining handlers draw the borderless rounded window, its tabs and header drag, and open
' patient, waiting-list and phone-call actions.
Imports System.Data.SqlClient
Imports MySqlConnector
Imports System.ComponentModel
Imports System.IO
Imports Newtonsoft.Json
Imports System.Net

Public Class FrmAddRDV
    ''' <summary>
    ''' NH and ND are set by whoever opens the form and are saved as nh and nd. NumRDV 0 means a
    ''' new appointment; otherwise it selects the row to delete.
    ''' </summary>
    Public NH, ND
    Private WithEvents bgWorker As New BackgroundWorker
    ''' <summary>
    ''' Kept as a field so TxtNumPat_Click can hide the same tooltip instance after its delay.
    ''' </summary>
    Private ToolTipMsgP As New ToolTip
    Public NumRDV As Integer
    Private UT

    ' --- API Windows pour le déplacement de la fenêtre ---
    Private Declare Function ReleaseCapture Lib "user32.dll" () As Boolean
    Private Declare Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' Header_MouseDown sends this message with HTCAPTION so Windows treats a click on the header
    ''' as a click on a title bar and drags the borderless form.
    ''' </summary>
    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const HTCAPTION As Integer = 2

    ' Ajoute l'ombre portée de la fenêtre (CS_DROPSHADOW)
    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ClassStyle = cp.ClassStyle Or &H20000
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' A Region is a fixed shape built from the current size, so this is called from Load, Shown
    ''' and Resize to rebuild it; the form is clipped with radius 16 and the panel with radius 14,
    ''' and any drawing error is swallowed.
    ''' </summary>
    Private Sub ApplyRoundCorners()
        Try
            Using path As Drawing2D.GraphicsPath = GetRoundedRectPath(
                   New Rectangle(0, 0, Me.Width, Me.Height), 16)
                Me.Region = New Region(path)
            End Using
            ' Skips the panel until it has a real size, so no rounded path is built from an empty
            ' rectangle.
            If PnmRDV IsNot Nothing AndAlso PnmRDV.Width > 0 AndAlso PnmRDV.Height > 0 Then
                Using path As Drawing2D.GraphicsPath = GetRoundedRectPath(
                       New Rectangle(0, 0, PnmRDV.Width, PnmRDV.Height), 14)
                    PnmRDV.Region = New Region(path)
                End Using
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Draws a 2-pixel blue outline on a rectangle inset by 1 pixel with radius 15, one less than
    ''' the region's 16, so the stroke lies just inside the clipped edge instead of being cut off by
    ''' it.
    ''' </summary>
    Private Sub FrmAddRDV_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Try
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Using borderPen As New Pen(Color.FromArgb(2, 132, 199), 2)
                Using path As Drawing2D.GraphicsPath =
                       GetRoundedRectPath(New Rectangle(1, 1, Me.Width - 2, Me.Height - 2), 15)
                    e.Graphics.DrawPath(borderPen, path)
                End Using
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Owner-draws each tab: selected tab filled blue with bold white text, others white with a
    ''' light border and slate regular text; errors are swallowed so a bad paint never raises.
    ''' </summary>
    Private Sub Tab1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles Tab1.DrawItem
        Try
            Dim tc As TabControl = TryCast(sender, TabControl)
            ' DrawItem can arrive for an index outside the current pages, so those calls draw
            ' nothing.
            If tc Is Nothing OrElse e.Index < 0 OrElse e.Index >= tc.TabPages.Count Then Exit Sub
            Dim tp As TabPage = tc.TabPages(e.Index)
            If tp Is Nothing Then Exit Sub

            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit

            ' Paints the whole tab cell in the parent gray first so the rounded tab's corners show
            ' that gray rather than leftover pixels.
            Using parentBrush As New SolidBrush(Color.FromArgb(241, 245, 249))
                e.Graphics.FillRectangle(parentBrush, e.Bounds)
            End Using

            Dim selected As Boolean = (e.Index = tc.SelectedIndex)
            ' The pill is inset 4 pixels left and right and 3 top and bottom; a 100 by 24 cell
            ' gives a 92 by 18 rounded shape.
            Dim tabRect As New Rectangle(e.Bounds.X + 4, e.Bounds.Y + 3, e.Bounds.Width - 8, e.Bounds.Height - 6)

            Using path As Drawing2D.GraphicsPath = GetRoundedRectPath(tabRect, 8)
                If selected Then
                    Using fillBrush As New SolidBrush(Color.FromArgb(2, 132, 199))
                        e.Graphics.FillPath(fillBrush, path)
                    End Using
                Else
                    Using fillBrush As New SolidBrush(Color.White)
                        e.Graphics.FillPath(fillBrush, path)
                    End Using
                    Using borderPen As New Pen(Color.FromArgb(226, 232, 240), 1)
                        e.Graphics.DrawPath(borderPen, path)
                    End Using
                End If
            End Using

            Dim textColor As Color = If(selected, Color.White, Color.FromArgb(71, 85, 105))
            Using f As New Font("Segoe UI", 9.5F, If(selected, FontStyle.Bold, FontStyle.Regular))
                Using sf As New StringFormat() With {
                    .Alignment = StringAlignment.Center,
                    .LineAlignment = StringAlignment.Center
                }
                    Using textBrush As New SolidBrush(textColor)
                        e.Graphics.DrawString(tp.Text, f, textBrush, tabRect, sf)
                    End Using
                End Using
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Selection colors are decided only inside DrawItem, so the strip is invalidated to repaint
    ''' both the old and the new selected tab.
    ''' </summary>
    Private Sub Tab1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Tab1.SelectedIndexChanged
        If Tab1 IsNot Nothing Then Tab1.Invalidate()
    End Sub

    ''' <summary>
    ''' Builds a closed path of four quarter arcs, each in a square of side 2 × radius, going
    ''' clockwise from the top-left corner; radius 16 gives 32-pixel arc squares, and a zero or
    ''' negative radius returns the plain rectangle.
    ''' </summary>
    Private Function GetRoundedRectPath(rect As Rectangle, radius As Integer) As Drawing2D.GraphicsPath
        Dim path As New Drawing2D.GraphicsPath()
        Dim d As Integer = radius * 2
        If d <= 0 Then
            path.AddRectangle(rect)
            Return path
        End If
        ' Start angles 180, 270, 0 and 90 with 90-degree sweeps trace the top-left, top-right,
        ' bottom-right and bottom-left corners in turn, and CloseFigure adds the straight edges
        ' between them.
        path.AddArc(rect.X, rect.Y, d, d, 180, 90)
        path.AddArc(rect.Right - d, rect.Y, d, d, 270, 90)
        path.AddArc(rect.Right - d, rect.Bottom - d, d, d, 0, 90)
        path.AddArc(rect.X, rect.Bottom - d, d, d, 90, 90)
        path.CloseFigure()
        Return path
    End Function

    ''' <summary>
    ''' Order matters: styling and regions first, then InitInfo clears the fields before GetRdvInfo
    ''' fills them from the stored row, and LoadPat runs last so the patient panel matches the
    ''' number now in TxtNumPat.
    ''' </summary>
    Private Sub FrmAddRDV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DarkTheme.ApplyDarkTheme(Me)
        StyleModernControls()
        ApplyRoundCorners()
        ' Clearing TxtNumPat here and setting it in GetRdvInfo each fire TxtNumPat_TextChanged, so
        ' LoadPat also runs during those steps before the explicit call below.
        InitInfo()
        GetRdvInfo()
        LoadPat()
        ' A stored duration of 0 becomes index -1 in GetRdvInfo; that case falls back to index 1
        ' here.
        If TxtTime.SelectedIndex = -1 Then TxtTime.SelectedIndex = 1
        ' Only for UserType 2 does the phone field's visibility depend on LockNum; other user
        ' types keep its designer visibility.
        If UserType = 2 Then
            TxtInfo0.Visible = Not LockNum
        End If
        Tab1.SelectedIndex = 0
    End Sub

    Private Sub FrmAddRDV_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Reapplied after the form is first shown, when its final size is known.
        ApplyRoundCorners()
    End Sub

    Private Sub FrmAddRDV_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ApplyRoundCorners()
    End Sub

    ''' <summary>
    ''' Clears the patient fields, then, if a number is entered, reads the patient row, fills the
    ''' treatment grid and shows the balance; an empty number leaves only cleared fields.
    ''' </summary>
    Public Sub LoadPat()
        Dim PatNum As Double
        TxtNomPat.Text = ""
        TxtInfo0.Text = ""
        TxtInfo1.Text = ""
        TxtInfo4.Text = ""
        If TxtNumPat.Text <> "" Then
            ' Val keeps the leading numeric part of the text, so "12a" becomes 12 and text with no
            ' leading digits becomes 0; the number, not the raw text, goes into the SQL string.
            PatNum = Val(TxtNumPat.Text)
            Dim SSQL As String = "Select * from patient where code=" & PatNum
            Conn(DataSRC, SSQL)
            ' Reads the first row from the reader RD after Conn runs the query; column 2 is shown
            ' as the name, column 6 in TxtInfo0 (the phone field TxtInfo0_Click dials) and column
            ' 5 in TxtInfo1.
            RD.Read()
            If RD.HasRows = True Then
                TxtNomPat.Text = RD(2).ToString
                TxtInfo0.Text = RD(6) & ""
                TxtInfo1.Text = RD(5) & ""
            End If
            ' The history grid and balance are loaded even when no patient row was found for the
            ' number.
            LoadPatSoinGLB(PatNum)
            ' The "#,##" pattern prints no digits for a zero balance, which is why the check below
            ' rewrites the text as "0".
            TxtInfo4.Text = Format(SoldePat(TxtNumPat.Text), "#,##")
            ' Any non-zero balance, positive or negative, is shown in red; only zero is black.
            If ValInt(TxtInfo4.Text) = 0 Then
                TxtInfo4.Text = "0"
                TxtInfo4.ForeColor = Color.Black
            Else
                TxtInfo4.ForeColor = Color.Red
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills FlexHistoGLB with one line per treatment for patient N, taken from the shared command
    ''' CMD after ConnDT prepares it, then sets column widths, alignment and number formats.
    ''' </summary>
    Private Sub LoadPatSoinGLB(N)
        With FlexHistoGLB
            ' Soins is joined to itself: a row's num0 points at the Soins_1 row whose date and
            ' treatment text are shown, while type comes from the row itself and totals from
            ' CoutVersReste matched on num0 and patient; rows flagged del are skipped, and
            ' grouping by every selected column drops duplicate lines.
            SSQL = "SELECT Soins_1.dates as Date , Soins.typess as Type, Soins_1.trt as Soin, CoutVersReste.Total ,  CoutVersReste.Reste
                    FROM Soins INNER JOIN
                    CoutVersReste ON Soins.num0 = CoutVersReste.num0  and Soins.codep = CoutVersReste.codep INNER JOIN
                    Soins AS Soins_1 ON Soins.num0 = Soins_1.num
                    WHERE (Soins.codep =" & N & ") AND (Soins.del = 0)
                    Group by Soins_1.dates, Soins.typess, Soins_1.trt, CoutVersReste.Total,  CoutVersReste.Reste 
                	Order by soins_1.dates "
            ConnDT(DataSRC, SSQL)
            Dim DA As New SqlDataAdapter(CMD)
            Dim DT As New DataTable
            DA.Fill(DT)
            .DataSource = DT
            ' The five widths are 12, 18, 48, 10 and 10 percent of the grid width, 98 percent in
            ' all, so the columns fit without a horizontal scrollbar.
            .ColWidth(0) = .Width * 0.12
            .ColAlignment(0) = 5
            .ColWidth(1) = .Width * 0.18
            .ColWidth(2) = .Width * 0.48
            .ColWidth(3) = .Width * 0.1
            .ColAlignment(3) = 7
            .ColWidth(4) = .Width * 0.1
            .ColAlignment(4) = 7
            For I = 0 To .Cols - 1
                .FixedAlignment(I) = 5
            Next
            ' Total and Reste show thousands grouping; as with the balance, a zero amount displays
            ' as an empty cell under this pattern.
            .ColFormat(3) = "#,##"
            .ColFormat(4) = "#,##"
            .Row = 0
        End With
    End Sub

    ''' <summary>
    ''' Resets every appointment field so values from a previous appointment never carry over before
    ''' GetRdvInfo runs.
    ''' </summary>
    Private Sub InitInfo()
        TxtTime.SelectedIndex = 0
        TxtRDV.text = ""
        TxtNotes.text = ""
        LblAgent.text = ""
        TxtNumPat.text = ""
        OpsCFRM.SelectedIndex = -1
        TxtNumRDV.Text = ""
    End Sub

    ''' <summary>
    ''' With NumRDV 0, only the patient preselected in FrmRDV is copied (0 gives an empty box);
    ''' otherwise the Planning row with that number fills the date reason, notes, confirmation,
    ''' duration, time, history and patient number.
    ''' </summary>
    Private Sub GetRdvInfo()
        If Val(NumRDV) = 0 Then
            ' The text change fires TxtNumPat_TextChanged, which loads that patient through
            ' LoadPat.
            TxtNumPat.Text = If(FrmRDV.RDVNPat = 0, "", FrmRDV.RDVNPat)
        Else
            TxtNumRDV.Text = NumRDV
            SSQL = "SELECT * FROM Planning WHERE num = " & NumRDV
            Conn(DataSRC, SSQL)
            If RD.HasRows = True Then
                RD.Read()
                TxtRDV.text = RD("rdv").ToString
                TxtNotes.text = RD("obs").ToString
                ' cfrm is stored as the confirmation combo's index, and CmdSave writes
                ' SelectedIndex back, so the value round-trips as an index.
                OpsCFRM.SelectedIndex = RD("cfrm")
                ' dr is stored 1-based while the combo is 0-based: dr 3 selects index 2, and
                ' CmdSave writes index 2 back as 3.
                TxtTime.SelectedIndex = RD("dr") - 1
                NumPatRDV = RD("codep")
                TxtH.text = GetHeure(RD("nh"))
                ' Only the first five characters are kept, so a time text like 09:30:00 becomes
                ' 09:30.
                If TxtH.text.Length >= 5 Then
                    TxtH.Text = TxtH.Text.Substring(0, 5)
                End If
                LblAgent.Text = RD("agent").ToString
                TxtNumPat.Text = NumPatRDV
            End If
            con.Close()
        End If
    End Sub

    ''' <summary>
    ''' Deletes every Planning row for this patient on the date in DTRdv, unlike CmdDel_Click which
    ''' removes one row by number, then returns to FrmRDV; nothing happens when no patient number is
    ''' entered.
    ''' </summary>
    Private Sub CmdDellRDV_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim repons, RDVDATE, CONFIRM
        If TxtNumPat.text <> "" Then
            repons = MsgBox("Etes vous sûr de vouloir supprimer ce RDV ?", MsgBoxStyle.YesNo + vbQuestion)
            If repons = vbNo Then Exit Sub
            RDVDATE = CDate(DTRdv.text)
            If OpsConfirm.Checked = True Then
                CONFIRM = "OUI"
            Else
                CONFIRM = "NON"
            End If
            ' Patient and date are sent as parameters, the date formatted with FDT so it matches
            ' how CmdSave writes drdv.
            Dim SSQL As String = "Delete from Planning where codep=@codep and  drdv=@drdv"
            Using con = New SqlConnection(DataSRC)
                con.Open()
                Using cmd = New SqlCommand(SSQL, con)
                    cmd.Parameters.AddWithValue("@codep", TxtNumPat.text)
                    cmd.Parameters.AddWithValue("@drdv", RDVDATE.ToString(FDT))
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            FrmRDV.Show()
            FrmRDV.Focus()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Replaces only the displayed text of the Type column in data rows with TypeAct's result; the
    ''' header row and the DataTable values are left unchanged.
    ''' </summary>
    Private Sub FlexHistoGLB_OwnerDrawCell(sender As Object, e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles FlexHistoGLB.OwnerDrawCell
        If e.Col >= 0 AndAlso e.Row >= 1 AndAlso e.Col = 1 Then
            e.Text = TypeAct(e.Text)
        End If
    End Sub

    ''' <summary>
    ''' Puts the current patient in today's waiting list under the doctor named by the clicked menu
    ''' item, built by Cmd4_Click.
    ''' </summary>
    Private Sub MenuItemAttAdd_Clicked(sender As Object, e As EventArgs)
        Dim menuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        ' Inside one transaction, a patient who already has a waiting entry dated today only gets
        ' its doctor changed, so a second pick the same day reassigns the doctor instead of adding
        ' a row; otherwise a 'Consultation' entry is inserted with the current server time as hin.
        SSQL = " begin tran " &
        " If exists(select * from Attente where codep=@codep and CAST( GETDATE() AS Date )=CAST( hin AS Date )) " &
        " begin " &
        " Update Attente Set  med=@med where codep=@codep and CAST( GETDATE() AS Date )=CAST( hin AS Date ) End Else begin " &
        "INSERT INTO Attente (codep, pat, rdv, med, hin) " &
        " VALUES(@codep, @pat,'Consultation',@med,Getdate()) End  commit tran "
        Using con = New SqlConnection(DataSRC)
            con.Open()
            Using cmd = New SqlCommand(SSQL, con)
                cmd.Parameters.AddWithValue("@codep", TxtNumPat.Text)
                cmd.Parameters.AddWithValue("@pat", TxtNomPat.Text)
                cmd.Parameters.AddWithValue("@med", menuItem.Text)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Runs only when both IdMed and IdClinic are set; mirrors every local Planning row of doctor
    ''' IdMed into the MySQL RDV table, replacing what that clinic and MedAppToRDV had there before,
    ''' and swallows every error.
    ''' </summary>
    Private Sub BKG1_DoWork(sender As Object, e As DoWorkEventArgs) Handles BKG1.DoWork
        If IdMed <> "" Then
            If IdClinic <> "" Then
                ' The query tags each row with IdClinic and MedAppToRDV as constant columns and
                ' cuts the time to hh:mm with style 108, so a 09:30:00 time arrives as the text
                ' 09:30.
                Try
                    ' Récupérer les données depuis SQL Server
                    SSQL = "SELECT @CodeClinic as CodeClinic, @CodeMed as CodeMed, " &
                            "Planning.drdv, CONVERT(VARCHAR(5), Planning.hrdv, 108) AS H, " &
                            "Planning.patient, Patient.tel, Planning.rdv, Planning.cfrm " &
                            "FROM Planning INNER JOIN Patient ON Planning.codep = Patient.code " &
                            "WHERE Planning.med=@IdMed " &
                            "ORDER BY Planning.drdv, Planning.hrdv"
                    Console.WriteLine(SSQL)
                    Dim DT As New DataTable
                    Using sqlConn As New SqlConnection(DataSRC)
                        Using sqlCmd As New SqlCommand(SSQL, sqlConn)
                            sqlCmd.Parameters.AddWithValue("@CodeClinic", CStr(IdClinic))
                            sqlCmd.Parameters.AddWithValue("@CodeMed", CStr(MedAppToRDV))
                            sqlCmd.Parameters.AddWithValue("@IdMed", CStr(IdMed))
                            Dim DA As New SqlDataAdapter(sqlCmd)
                            DA.Fill(DT)
                        End Using
                    End Using

                    ' Chaîne de connexion MySQL
                    Dim mySqlConnectionString As String = "Server=rdv.example;Port=3306;Database=app_rdv; " &
                                                           "User ID=rdv_user; Password=<MYSQL_PASSWORD>;  default command timeout=999;SslMode=Required"

                    ' Créer une connexion au serveur MySQL
                    Using mysqlConn As New MySqlConnection(mySqlConnectionString)
                        ' The delete and the inserts run as separate statements on one connection
                        ' with no transaction, so an error partway leaves the remote table with
                        ' only the rows inserted before it.
                        mysqlConn.Open()

                        ' ====== SUPPRESSION DIRECTE ======
                        Dim deleteQuery As String = "DELETE FROM RDV WHERE num_clinic=@num_clinic AND num_med=@num_med"
                        ' Clears every remote row for this clinic and doctor first, so rows
                        ' deleted locally also disappear remotely and rerunning the sync does not
                        ' duplicate rows.
                        Using deleteCmd As New MySqlCommand(deleteQuery, mysqlConn)
                            deleteCmd.Parameters.AddWithValue("@num_clinic", CStr(IdClinic))
                            deleteCmd.Parameters.AddWithValue("@num_med", CStr(MedAppToRDV))
                            deleteCmd.ExecuteNonQuery()
                        End Using
                        ' ================================

                        ' Insérer les enregistrements dans la table MySQL "RDV"
                        Dim sqlQuery As String = "INSERT INTO RDV (num_clinic, num_med, dater, heurer, patient, tel, rdv, state) " &
                                                  "VALUES (@num_clinic, @num_med, @dater, @heurer, @patient, @tel, @rdv, @state)"

                        ' Itérer à travers les données et effectuer une insertion dans MySql.
                        Using cmd = New MySqlCommand(sqlQuery, mysqlConn)
                            ' Ajouter les paramètres à la commande d'insertion MySQL
                            cmd.Parameters.Add("@num_clinic", MySqlDbType.VarChar)
                            ' Parameters are declared once with their MySQL types; the loop below
                            ' only changes their values, reusing one command for all rows.
                            cmd.Parameters.Add("@num_med", MySqlDbType.VarChar)
                            cmd.Parameters.Add("@dater", MySqlDbType.Date)
                            cmd.Parameters.Add("@heurer", MySqlDbType.Time)
                            cmd.Parameters.Add("@patient", MySqlDbType.VarChar)
                            cmd.Parameters.Add("@tel", MySqlDbType.VarChar)
                            cmd.Parameters.Add("@rdv", MySqlDbType.VarChar)
                            cmd.Parameters.Add("@state", MySqlDbType.VarChar)

                            ' Each local row becomes one remote insert; an empty table leaves the
                            ' remote side emptied by the delete above.
                            For Each row As DataRow In DT.Rows
                                ' Définir les valeurs des paramètres pour l'insertion actuelle
                                cmd.Parameters("@num_clinic").Value = row("CodeClinic")
                                cmd.Parameters("@num_med").Value = row("CodeMed")
                                cmd.Parameters("@dater").Value = row("drdv")
                                ' The hh:mm text is parsed to a TimeSpan for the Time column, so
                                ' 09:30 becomes 9 hours 30 minutes.
                                cmd.Parameters("@heurer").Value = TimeSpan.Parse(row("H").ToString)
                                cmd.Parameters("@patient").Value = row("patient")
                                cmd.Parameters("@tel").Value = row("tel")
                                cmd.Parameters("@rdv").Value = row("rdv")
                                cmd.Parameters("@state").Value = row("cfrm")
                                ' Exécuter la commande d'insertion
                                cmd.ExecuteNonQuery()
                            Next
                        End Using
                    End Using
                Catch ex As SqlException
                    ' Erreurs SQL Server ignorées
                Catch ex As MySqlException
                    ' Erreurs MySQL ignorées
                Catch ex As Exception
                    ' Autres erreurs ignorées
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Exports the appointments of the doctor typed in TxtMed, from 30 days before today onward, to
    ''' a JSON file named after MedAppToRDV and uploads it; errors, including those rethrown by the
    ''' upload, are only written to the console.
    ''' </summary>
    Private Sub BKG2_DoWork(sender As Object, e As DoWorkEventArgs) Handles BKG2.DoWork
        Try
            ' With no MedAppToRDV there is no file name or FTP folder to use, so nothing is
            ' exported.
            If MedAppToRDV = "" Then Exit Sub
            Dim filePath As String = Path.Combine(My.Application.Info.DirectoryPath, MedAppToRDV & ".json")
            ' Each record holds num, med, the date as dd/MM/yyyy, patient built as the first five
            ' characters of the time plus three spaces plus the name (09:30:00 with a name gives
            ' "09:30   name"), the reason as mot, empty lasts and ok, confirm fixed at '1' and the
            ' phone; rows are ordered by time only.
            SSQL = "SELECT Planning.num, Planning.med, FORMAT (Planning.drdv, 'dd/MM/yyyy') as dateRdv , concat(left(Planning.hrdv,5) , '   ' , Planning.patient) as patient, Planning.rdv as mot,
            '' as lasts ,'' as ok ,'1' as confirm, Patient.tel FROM Planning INNER JOIN  Patient ON Planning.codep = Patient.code 
            where Planning.med=@med AND Planning.drdv >= DATEADD(day, -30, CAST(GETDATE() AS DATE))
            order by Planning.hrdv"

            Using exportConn As New SqlConnection(DataSRC)
                Using exportCmd As New SqlCommand(SSQL, exportConn)
                    exportCmd.Parameters.AddWithValue("@med", TxtMed.Text)
                    exportConn.Open()

                    Using reader As SqlDataReader = exportCmd.ExecuteReader()
                        ' When the query returns nothing, no file is written and nothing is
                        ' uploaded, so a file left by an earlier run stays as it was.
                        If reader.HasRows Then
                            Dim dataTable As New DataTable()
                            dataTable.Load(reader)

                            ' Convert DataTable to a list of dictionaries
                            Dim jsonData As New List(Of Dictionary(Of String, Object))
                            ' Every row becomes a dictionary keyed by column name, so the
                            ' serialized JSON is an array of objects whose property names are the
                            ' query aliases; every '?' is then stripped from the whole JSON text,
                            ' including inside patient names and reasons.
                            For Each row As DataRow In dataTable.Rows
                                Dim dict As New Dictionary(Of String, Object)
                                For Each column As DataColumn In dataTable.Columns
                                    dict.Add(column.ColumnName, row(column))
                                Next
                                jsonData.Add(dict)
                            Next

                            ' Serialize the list of dictionaries to a JSON string
                            Dim jsonString As String = JsonConvert.SerializeObject(jsonData, Formatting.Indented)

                            ' Remove '?' characters from the JSON string
                            jsonString = Replace(jsonString, "?", "")
                            ' Write JSON string to file
                            System.IO.File.WriteAllText(filePath, jsonString)

                            ' Upload the file via FTP
                            UploadFileViaFTP(filePath, MedAppToRDV)
                        Else
                            ' Returns before the success message.
                            Console.WriteLine("There is no data to export.")
                            Exit Sub
                        End If
                    End Using
                End Using
            End Using

            ' Close the database connection
            If con IsNot Nothing AndAlso con.State = ConnectionState.Open Then
                con.Close()
            End If

            ' Reached only after the file has been written and uploaded.
            Console.WriteLine("Data export and FTP upload successful.")
        Catch ex As Exception
            Console.WriteLine("Error: " & ex.Message)

            ' Close the database connection
            If con IsNot Nothing AndAlso con.State = ConnectionState.Open Then
                con.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Uploads the file over FTP into a folder named after medAppName, keeping the local file name;
    ''' any failure propagates to the caller, which is BKG2_DoWork.
    ''' </summary>
    Private Sub UploadFileViaFTP(filePath As String, medAppName As String)
        Try
            ' Extract file name from the file path
            Dim fileName As String = Path.GetFileName(filePath)

            ' Create FTP request to upload file
            Dim ftpRequest As FtpWebRequest = CType(FtpWebRequest.Create("ftp://files.example/Upload/LogUpload/MED/RDV/" & medAppName & "/" & fileName), FtpWebRequest)
            ftpRequest.Credentials = New NetworkCredential("ftp_user", "<FTP_PASSWORD>")
            ' Explicit TLS, binary mode, passive mode and no kept-alive connection are set on the
            ' request before the upload stream is opened.
            ftpRequest.Method = WebRequestMethods.Ftp.UploadFile
            ftpRequest.EnableSsl = True
            ftpRequest.UseBinary = True
            ftpRequest.UsePassive = True
            ftpRequest.KeepAlive = False

            ' Read file content into byte array
            Dim fileContents As Byte() = System.IO.File.ReadAllBytes(filePath)

            ' Upload file content to FTP server
            Using requestStream As Stream = ftpRequest.GetRequestStream()
                ' The whole file is read into memory and written in one call; the response is
                ' fetched only after the request stream is closed, which completes the upload.
                requestStream.Write(fileContents, 0, fileContents.Length)
            End Using

            ' Check upload status
            Using response As FtpWebResponse = CType(ftpRequest.GetResponse(), FtpWebResponse)
                Console.WriteLine("FTP Upload Status: " & response.StatusDescription)
            End Using
        Catch ex As Exception
            ' Rethrows with the original stack so BKG2_DoWork's handler reports the error.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds a drop-down of suggested reasons under TxtRDV: with ClrRDV 0 the 20 most-used
    ''' non-blank reasons from past appointments, most frequent first; otherwise the distinct
    ''' non-blank treatments of listsoin with types 6.
    ''' </summary>
    Private Sub CmdMotRDV_Click(sender As Object, e As EventArgs) Handles CmdMotRDV.Click
        Try
            ' Create a new ScrollableContextMenuStrip
            Dim contextMenu As New ScrollableContextMenuStrip()

            If ClrRDV = 0 Then
                SSQL = "SELECT TOP 20 rdv,  COUNT(*) AS ttl FROM planning WHERE LTRIM(RTRIM(rdv)) <> '' GROUP BY rdv ORDER BY ttl DESC;"
            Else
                SSQL = "Select Distinct soin from listsoin where LTRIM(RTRIM(soin)) <> '' and types=6 GROUP BY soin"
            End If
            ' Create a connection to the database
            Using con As New SqlConnection(DataSRC)
                con.Open()

                ' Create a command to retrieve data from the database
                Using cmd As New SqlCommand(SSQL, con)
                    ' Create an adapter to fill the DataTable
                    Using adapter As New SqlDataAdapter(cmd)
                        ' Create a DataTable to hold the data
                        Dim dataTable As New DataTable()

                        ' Fill the DataTable with data from the database
                        adapter.Fill(dataTable)

                        ' Loop through the rows in the DataTable
                        For Each row As DataRow In dataTable.Rows
                            ' Only the first column becomes the item text; for the frequency query
                            ' the count column is not shown.
                            Dim menuItemText As String = row(0).ToString()

                            ' Create a new menu item with the text from the first column
                            Dim menuItem As New ToolStripMenuItem(menuItemText)
                            ' Spaces become underscores in the item name, so "Control visit" is
                            ' named ctx_Control_visit.
                            menuItem.Name = "ctx_" & menuItemText.Replace(" ", "_")
                            ' The DataRow kept in Tag is not read by ContextMenu_Click, which uses
                            ' only the item text.
                            menuItem.Tag = row ' Store the DataRow for later use
                            AddHandler menuItem.Click, AddressOf ContextMenu_Click

                            ' Add the new menu item to the context menu
                            contextMenu.Items.Add(menuItem)
                        Next
                    End Using
                End Using
            End Using

            ' The menu opens at the text box's top-left corner in screen coordinates, with the
            ' box's font and background.
            Dim targetLocation As Point = TxtRDV.PointToScreen(New Point(0, 0))
            contextMenu.Font = TxtRDV.Font
            contextMenu.BackColor = TxtRDV.BackColor
            contextMenu.Show(targetLocation)
        Catch ex As Exception
            ' Affiche l'erreur dans la zone des notes
            TxtNotes.text = $"Error: {ex.Message}"
        End Try
    End Sub

    ''' <summary>
    ''' The chosen suggestion replaces whatever reason was typed.
    ''' </summary>
    Private Sub ContextMenu_Click(sender As Object, e As EventArgs)
        Dim menuItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        TxtRDV.text = menuItem.Text ' Set the text of the TextBoxX to the clicked item's text
    End Sub

    ''' <summary>
    ''' Saves the appointment for the entered patient, then refreshes FrmRDV, closes this form and
    ''' sends the appointment through WebRDVSend; nothing is saved without a patient number or when
    ''' NH is zero or negative.
    ''' </summary>
    Private Sub CmdSave_Click(sender As Object, e As EventArgs) Handles CmdSave.Click
        ' GetMedApp runs with the doctor text before any check, so it runs even when nothing ends
        ' up saved.
        GetMedApp(TxtMed.Text)
        Dim DebRDV, CONFIRM, DureeRDV
        If TxtNumPat.Text <> "" Then
            DebRDV = CVDate(DTRdv.Text)
            ' An unselected confirmation combo gives -1, which is stored as cfrm.
            CONFIRM = OpsCFRM.SelectedIndex
            ' Stored 1-based, as GetRdvInfo expects when it subtracts 1.
            DureeRDV = TxtTime.SelectedIndex + 1
            ' The exit is silent: no message is shown and the form stays open.
            If NH <= 0 Then Exit Sub
            ' Reads the current agent history for @NumRDV, then updates that row if it exists or
            ' inserts a new one; each save appends one history line after a CRLF, and for a new
            ' row @agent is NULL so ISNULL makes the history just the new line; type is always
            ' written as 0.
            SSQL = " DECLARE @agent NVARCHAR(MAX);
                               SELECT @agent = agent
                               FROM Planning
                               WHERE num = @NumRDV;
                               IF EXISTS (SELECT 1 FROM Planning WHERE num = @NumRDV)
                               BEGIN
                                    UPDATE Planning
                                    SET
                                        codeP = @CodeP,
                                        patient = @Patient,
                                        rdv = @RDV,
                                        drdv = @DRDV,
                                        hrdv = @HRDV,
                                        nd = @ND,
                                        nh = @NH,
                                        type = 0,
                                        agent = ISNULL(@agent + CHAR(13)+CHAR(10), '') + @NewAgent,
                                        obs = @Obs,
                                        med = @MED,
                                        dr = @DR,
                                        cfrm = @Cfrm
                                    WHERE num = @NumRDV;
                                END
                                ELSE
                                BEGIN
                                INSERT INTO Planning ( codeP, patient, rdv, drdv, hrdv, nd, nh, type, agent, obs, med, dr, cfrm)
                                VALUES ( @CodeP, @Patient, @RDV, @DRDV, @HRDV, @ND, @NH, 0,
                                        ISNULL(@agent + CHAR(13)+CHAR(10), '') + @NewAgent,
                                        @Obs, @MED, @DR, @Cfrm);
                                END "

            ' The connection opens only after every parameter is set, and Using closes it even
            ' when the statement fails.
            Using con = New SqlConnection(DataSRC)
                Using cmd = New SqlCommand(SSQL, con)
                    cmd.Parameters.AddWithValue("@NumRDV", NumRDV)
                    cmd.Parameters.AddWithValue("@ND", ND)
                    cmd.Parameters.AddWithValue("@NH", NH)
                    cmd.Parameters.AddWithValue("@DRDV", Format(DebRDV, FDT))
                    cmd.Parameters.AddWithValue("@MED", TxtMed.Text)
                    cmd.Parameters.AddWithValue("@CodeP", TxtNumPat.Text)
                    cmd.Parameters.AddWithValue("@Patient", Trim(TxtNomPat.Text))
                    cmd.Parameters.AddWithValue("@RDV", If(String.IsNullOrWhiteSpace(TxtRDV.text), "", Trim(TxtRDV.text)))
                    cmd.Parameters.AddWithValue("@Obs", If(String.IsNullOrWhiteSpace(TxtNotes.text), "", Trim(TxtNotes.text)))
                    cmd.Parameters.AddWithValue("@HRDV", TxtH.Text)
                    ' One history line: user name, current date and time as dd/MM/yyyy HH:mm, and
                    ' the confirmation text shown in the combo.
                    cmd.Parameters.AddWithValue("@NewAgent", UserName & " " & DateTime.Now.ToString("dd/MM/yyyy HH:mm") & " " & OpsCFRM.Text)
                    cmd.Parameters.AddWithValue("@DR", DureeRDV)
                    cmd.Parameters.AddWithValue("@Cfrm", CONFIRM)
                    con.Open()
                    cmd.ExecuteNonQuery()
                End Using
            End Using

            ' Clearing TxtNumPat fires TextChanged, so LoadPat also clears the patient panel.
            TxtNomPat.Text = ""
            TxtNumPat.Text = ""
            NumPatRDV = ""
            FrmRDV.Enabled = True
            FrmRDV.Show()
            FrmRDV.Focus()
            FrmRDV.LoadRDV()
            ' Close does not end this method, so the web send below still runs after the form has
            ' closed.
            Me.Close()

            ' For a new appointment the number is not known locally, so GetLastNumRDV supplies it
            ' after the insert.
            If Val(NumRDV) <> 0 Then
                WebRDVSend(NumRDV, UT)
            Else
                Dim num As Int32 = GetLastNumRDV()
                WebRDVSend(num, UT)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, writes a trace line through SaveDeleted, deletes the Planning row by
    ''' NumRDV and calls WebRDVDel, then refreshes FrmRDV and closes this form.
    ''' </summary>
    Private Sub CmdDel_Click(sender As Object, e As EventArgs) Handles CmdDel.Click
        If MsgBox("Êtes-vous sûr de vouloir supprimer ce RDV ?", MsgBoxStyle.YesNo + vbQuestion) = vbNo Then Exit Sub

        Dim RDD As DateTime = Convert.ToDateTime(DTRdv.Text) ' Ne mettre .Date qu'à la fin pour le comparatif SQL

        ' Trace de la suppression
        Dim deletedInfo As String = Now.ToString("yyyy-MM-dd HH:mm:ss") & " | Suppression RDV | Patient : " & TxtNomPat.Text & " | Date: " & Format(RDD, "yyyy-MM-dd") & " | Médecin: " & TxtMed.Text & " | Par: " & UserName
        ' The trace is saved before the delete, so it exists even if the delete then fails.
        SaveDeleted("RDV", deletedInfo)

        ' Only the row of this appointment's number is removed.
        Dim SSQL As String = "DELETE FROM Planning WHERE num = @NumRDV"

        Try
            Using con As New SqlConnection(DataSRC)
                Using cmd As New SqlCommand(SSQL, con)
                    cmd.Parameters.AddWithValue("@NumRDV", NumRDV)

                    con.Open()
                    cmd.ExecuteNonQuery()
                End Using
            End Using

            ' The web delete runs only after the local delete succeeds; an error from it still
            ' takes the failure path below, although the local row is already gone.
            WebRDVDel(NumRDV)

        Catch ex As Exception
            ' On any error FrmRDV is shown but not re-enabled or reloaded, and this form stays
            ' open.
            FrmRDV.Show()
            Exit Sub
        End Try
        FrmRDV.Enabled = True
        FrmRDV.Show()
        FrmRDV.Focus()
        FrmRDV.LoadRDV()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without saving; nothing entered is written.
    ''' </summary>
    Private Sub CMDNewPrt_Click(sender As Object, e As EventArgs) Handles CMDNewPrt.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the clicked phone number, then asks a phone reached through ADB at the IP configured
    ''' in the local INI file to call it.
    ''' </summary>
    Private Sub TxtInfo0_Click(sender As Object, e As EventArgs) Handles TxtInfo0.Click
        Dim Tel As String
        ' The copy and tooltip are skipped for an empty number, but the ADB steps below still run.
        Tel = sender.Text.Trim
        If Tel <> "" Then
            Clipboard.SetText(Tel)
            myToolTip.Hide(sender)
            myToolTip.Show("Numéro de téléphone copié", sender, 0, -20, 3000)
        End If

        ' Without an IP under section CCall, key IP, the call is abandoned after the message.
        Dim IPB As String = ReadINI(LocalINI, "CCall", "IP")
        If Trim(IPB) = "" Then
            MsgBox("Votre appareil n'est pas configurée !")
            Exit Sub
        End If
        Dim adbPath As String = "adb"

        ' Switches the device to ADB over TCP on port 5555, connects to IP:5555 and lists devices;
        ' each failure is ignored so the call attempt still runs.
        Try
            ' Configure ADB for TCP connection
            RunADB(adbPath, "tcpip 5555")
            RunADB(adbPath, "connect " & IPB & ":5555")
            RunADB(adbPath, "devices")
        Catch ex As Exception
        End Try

        ' Seuls les chiffres et le signe + sont transmis au shell de l'appareil
        Dim telDigits As String = New String(Tel.Where(Function(ch) Char.IsDigit(ch) OrElse ch = "+"c).ToArray())

        ' Initiate a phone call
        Try
            ' Only the filtered digits reach the device shell, so "06 12-34" is dialed as 061234.
            RunADB(adbPath, "shell am start -a android.intent.action.CALL -d tel:" & telDigits)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets FrmInfoPat's number to 0 and sets FromFrm to AddRDV before opening the patient list
    ''' modally.
    ''' </summary>
    Private Sub Cmd1_Click(sender As Object, e As EventArgs) Handles Cmd1.Click
        FrmInfoPat.TxtNum.Text = 0
        FromFrm = "AddRDV"
        FrmListPat.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens an empty patient record with today's registration date and focus on the name, and
    ''' disables this form while that form is open.
    ''' </summary>
    Private Sub Cmd2_Click(sender As Object, e As EventArgs) Handles Cmd2.Click
        FromFrm = "AddRDV"
        FrmInfoPat.TxtNum.Text = ""
        FrmInfoPat.Show()
        Me.Enabled = False
        FrmInfoPat.Focus()
        FrmInfoPat.TxtDEng.Value = Now()
        FrmInfoPat.TxtPat.Focus()
    End Sub

    ''' <summary>
    ''' Opens the full file of the entered patient; NPAT and TimeOpen are set before LoadDosPat so
    ''' it loads that patient, and this form and FrmRDV are hidden, not closed, so their state is
    ''' kept.
    ''' </summary>
    Private Sub Cmd3_Click(sender As Object, e As EventArgs) Handles Cmd3.Click
        If TxtNumPat.Text = "" Then Exit Sub
        FrmPat.NPAT = TxtNumPat.Text
        FrmPat.Show()
        FrmPat.Enabled = True
        FrmPat.TimeOpen = Now.ToString(FDT)
        FrmPat.LoadDosPat()
        Me.Hide()
        FrmRDV.Hide()
    End Sub

    ''' <summary>
    ''' Needs a patient number; rebuilds the doctor submenu from ListMeds each time, clearing it
    ''' first so items do not pile up, then shows the menu at the mouse.
    ''' </summary>
    Private Sub Cmd4_Click(sender As Object, e As EventArgs) Handles Cmd4.Click
        If TxtNumPat.Text = "" Then Exit Sub
        MenuPatAttMed.DropDownItems.Clear()
        For Each tt As String In ListMeds
            Dim menuItem As New ToolStripMenuItem
            menuItem.Text = tt
            menuItem.Name = "mnuItemAttAdd"
            MenuPatAttMed.DropDownItems.Add(menuItem)
            AddHandler menuItem.Click, AddressOf MenuItemAttAdd_Clicked
        Next
        MenuPatAtt.Show(Control.MousePosition.X, Control.MousePosition.Y)
    End Sub

    ''' <summary>
    ''' Shows the agent history that CmdSave appends one line to on every save.
    ''' </summary>
    Private Sub LblAgent_Click(sender As Object, e As EventArgs) Handles LblAgent.Click
        If Trim(LblAgent.Text) <> "" Then
            MsgBox(LblAgent.Text, vbOKOnly, "Historique de ce RDV")
        End If
    End Sub

    ''' <summary>
    ''' Every change reloads the patient, including changes made in code and each keystroke while
    ''' typing a number.
    ''' </summary>
    Private Sub TxtNumPat_TextChanged(sender As Object, e As EventArgs) Handles TxtNumPat.TextChanged
        LoadPat()
    End Sub

    ''' <summary>
    ''' Copies the patient number and shows a tooltip below the box; the Await keeps the form
    ''' responsive during the 2-second wait before the tooltip is hidden.
    ''' </summary>
    Private Async Sub TxtNumPat_Click(sender As Object, e As EventArgs) Handles TxtNumPat.Click
        Try
            Clipboard.SetText(TxtNumPat.Text)
            ToolTipMsgP.Show("Numéro du dossier patient copié", TxtNumPat, 0, TxtNumPat.Height + 2, 2000)
            Await Task.Delay(2000)
            ToolTipMsgP.Hide(TxtNumPat)
        Catch ex As Exception
            MessageBox.Show("Erreur : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Draws a 1-pixel light line along the bottom of the header panel as a separator.
    ''' </summary>
    Private Sub Panel6_Paint(sender As Object, e As PaintEventArgs) Handles Panel6.Paint
        Try
            Using pen As New Pen(Color.FromArgb(226, 232, 240), 1)
                e.Graphics.DrawLine(pen, 0, Panel6.Height - 1, Panel6.Width, Panel6.Height - 1)
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Applies the panel border and corners, the blue form background, and the button and grid
    ''' styles; the 2-pixel padding lets the blue back color show as a frame around the content.
    ''' </summary>
    Private Sub StyleModernControls()
        ' ── Bordure + coins arrondis via PanelEx.Style ─────────────────────────
        If PnmRDV IsNot Nothing Then
            PnmRDV.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
            PnmRDV.Style.BorderColor.Color = Color.FromArgb(2, 132, 199)
            PnmRDV.Style.BorderWidth = 1
            PnmRDV.Style.CornerDiameter = 14
            PnmRDV.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
            ' Le RoundCorners du Form va créer un chemin arrondi pour masquer
            ' les coins pointus du PanelEx sous le coin avec la couleur du parent.
        End If
        ' The blue back color around the padded content matches the outline drawn in
        ' FrmAddRDV_Paint.
        Me.BackColor = Color.FromArgb(2, 132, 199)
        Me.Padding = New System.Windows.Forms.Padding(2)

        ' ── Boutons d'action (cohérence visuelle) ───────────────────────
        StyleActionButton(Cmd1, False)
        StyleActionButton(Cmd2, True)   ' Bouton "Nouveau dossier" → primary
        StyleActionButton(Cmd3, False)
        StyleActionButton(Cmd4, False)

        ' Bouton SAVE → bleu primaire
        If CmdSave IsNot Nothing Then
            CmdSave.BackColor = Color.FromArgb(2, 132, 199)
            CmdSave.ForeColor = Color.White
            CmdSave.FlatAppearance.BorderSize = 0
            CmdSave.FlatStyle = FlatStyle.Flat
            CmdSave.Cursor = Cursors.Hand
            CmdSave.Font = New Font("Segoe UI", 9.5F, FontStyle.Bold)
        End If
        ' Bouton SUPPRIMER → rouge discret
        If CmdDel IsNot Nothing Then
            CmdDel.BackColor = Color.FromArgb(254, 242, 242)
            CmdDel.ForeColor = Color.FromArgb(220, 38, 38)
            CmdDel.FlatAppearance.BorderColor = Color.FromArgb(254, 202, 202)
            CmdDel.FlatAppearance.BorderSize = 1
            CmdDel.FlatStyle = FlatStyle.Flat
            CmdDel.Cursor = Cursors.Hand
            CmdDel.Font = New Font("Segoe UI", 9.5F, FontStyle.Bold)
        End If
        ' Bouton FERMER → gris
        If CMDNewPrt IsNot Nothing Then
            CMDNewPrt.BackColor = Color.FromArgb(241, 245, 249)
            CMDNewPrt.ForeColor = Color.FromArgb(71, 85, 105)
            CMDNewPrt.FlatAppearance.BorderColor = Color.FromArgb(226, 232, 240)
            CMDNewPrt.FlatAppearance.BorderSize = 1
            CMDNewPrt.FlatStyle = FlatStyle.Flat
            CMDNewPrt.Cursor = Cursors.Hand
            CMDNewPrt.Font = New Font("Segoe UI", 9.5F, FontStyle.Bold)
        End If

        ' ── Grilles : entête gris clair + zébrage + police unifiée ──────
        StyleGrid(FlexHistoGLB)
        StyleGrid(C1FlexGridClassic1)
    End Sub

    ' Style commun pour les boutons d'action rapide (FlowLayoutPanel et ailleurs)
    Private Sub StyleActionButton(btn As Button, isPrimary As Boolean)
        ' Primary buttons are blue with white text and no border; others are white with dark text
        ' and a light 1-pixel border.
        If btn Is Nothing Then Exit Sub
        btn.FlatStyle = FlatStyle.Flat
        btn.Cursor = Cursors.Hand
        btn.Font = New Font("Segoe UI", 9.5F, FontStyle.Bold)
        If isPrimary Then
            btn.BackColor = Color.FromArgb(2, 132, 199)
            btn.ForeColor = Color.White
            btn.FlatAppearance.BorderSize = 0
        Else
            btn.BackColor = Color.White
            btn.ForeColor = Color.FromArgb(15, 23, 42)
            btn.FlatAppearance.BorderColor = Color.FromArgb(226, 232, 240)
            btn.FlatAppearance.BorderSize = 1
        End If
    End Sub

    ' Style commun pour un grid C1FlexGrid dans cette fenêtre
    Private Sub StyleGrid(grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        ' White rows with a very light alternate color, gray headers, light grid lines and no
        ' outer border; any failure leaves the grid's designer look.
        If grid Is Nothing Then Exit Sub
        Try
            grid.BackColor = Color.White
            grid.BackColorAlternate = Color.FromArgb(248, 250, 252)
            grid.BackColorBkg = Color.FromArgb(248, 250, 252)
            grid.BackColorFixed = Color.FromArgb(241, 245, 249)
            grid.ForeColorFixed = Color.FromArgb(71, 85, 105)
            grid.GridColor = Color.FromArgb(241, 245, 249)
            grid.GridColorFixed = Color.FromArgb(226, 232, 240)
            grid.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
            grid.Font = New Font("Segoe UI", 9.5F, FontStyle.Regular)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' A left press on the header panel or its labels starts a native window drag; other buttons
    ''' are ignored.
    ''' </summary>
    Private Sub Header_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel6.MouseDown, LblHeaderTitle.MouseDown, LblHeaderSub.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Mouse capture is released first so the system can take over the mouse for the drag.
            ReleaseCapture()
            Call SendMessage(Me.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub

End Class
