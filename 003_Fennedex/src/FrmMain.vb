' Main dashboard form that shows the signed-in user, runs an auto-backup check when first shown,
' and sends the user once to the patient form if the patient table is empty. Each time the form
' becomes visible it re-reads four daily counters (patients, appointments, care acts, cash)
' through the shared SSQL/Conn/RD helpers. Navigation handlers show another form and hide this
' one. Opening the patient form also starts a background backup, and a shared flag keeps two
' backups from running at once.
Imports System.Net.Sockets
Imports MySqlConnector
Public Class FrmMain
    Private ConnexionMySql As MySqlConnection
    ''' <summary>
    ''' Shared so the one-time redirect holds for the whole process, even if a new FrmMain instance
    ''' is created.
    ''' </summary>
    Private Shared RedirectionPatEffectuee As Boolean = False
    Private Shared BackupEnCours As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' Load is wired here by hand rather than with Handles, so the user label is filled when
        ' the form loads.
        AddHandler Load, AddressOf FrmMain_Load
    End Sub

    Private Sub FrmMain_Load(sender As Object, e As EventArgs)
        LblUser.Text = UserName & " - " & UserTypeName(UserType)
    End Sub

    Private Sub FrmMain_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        DB.VerifierSauvegardeAuto(Me)
        Try
            ' Redirection auto sur première ouverture si table patient vide
            If Not RedirectionPatEffectuee AndAlso UserType <> 4 AndAlso UserType <> 9 AndAlso PublicVar.TablePatientEstVide() Then
                ' Set before LoadFrmPat, so a failure inside it still prevents a second redirect.
                ' The empty Catch discards such failures.
                RedirectionPatEffectuee = True
                LoadFrmPat()
            End If
        Catch ex As Exception

        End Try

    End Sub
    Private Sub FrmMain_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Runs on every return to visibility, for example after another form calls Show on this
        ' one, so the counters stay current.
        If Me.Visible Then
            LoadInfos()
        End If
    End Sub

    Private Sub LoadFrmPat()
        Me.Cursor = Cursors.WaitCursor
        FrmPat.Show()
        ' Async Sub with no awaited result, so the call returns at its first Await and the form
        ' hides without waiting for the backup.
        LancerBackupArrierePlan()
        Me.Hide()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub TimerCall_Tick(sender As Object, e As EventArgs) Handles TimerCall.Tick
        FrmRDV.Show()
        FrmRDV.Focus()
        Me.Close()
    End Sub
    ''' <summary>
    ''' One handler serves four controls. The target form is shown before this one hides, so a
    ''' visible window is always on screen.
    ''' </summary>
    Private Sub CmdRDV1_Click(sender As Object, e As EventArgs) Handles CmdRDV1.Click, TTLRDV.Click, InfoRDV.Click, picFrmRDV.Click
        FrmRDV.RDVNPat = 0
        FrmRDV.Show()
        Me.Hide()
        FrmRDV.Focus()
    End Sub
    Private Sub CmdPharm1_Click(sender As Object, e As EventArgs) Handles CmdPharm1.Click, lblPharm.Click, Ipharm.Click, InfoPharm.Click
        MsgBox("Nom disponible sur cette version .")
    End Sub
    Private Sub CmdFC1_Click(sender As Object, e As EventArgs) Handles CmdFC1.Click, TTLFC.Click, PicFC.Click, InfosFC.Click
        MsgBox("Nom disponible sur cette version .")
    End Sub
    Private Sub CmdCfg1_Click(sender As Object, e As EventArgs) Handles CmdCfg1.Click, lblCFG.Click, InfoCFG.Click, PicCFG.Click

        MsgBox("Nom disponible sur cette version .")
    End Sub
    Private Sub CmdHR1_Click(sender As Object, e As EventArgs) Handles TitleHR.Click, CmdHR1.Click, PicHR.Click

        MsgBox("Cette rubrique sera bientôt disponible.", MsgBoxStyle.Information)
    End Sub
    Private Sub CmdOff_Click(sender As Object, e As EventArgs) Handles CmdOff.Click
        Application.Exit()
    End Sub
    Private Sub MenuCFG_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MenuCFG.Opening

    End Sub
    ''' <summary>
    ''' Marked Async but contains no Await, so it runs synchronously on the UI thread. Each result
    ''' is read from RD before SSQL and RD are reused for the next query.
    ''' </summary>
    Private Async Sub LoadInfos()
        Try
            ' Type 2 counts distinct patients from this user's own Soins rows instead of the whole
            ' patient table.
            If UserType <> 2 Then
                SSQL = "SELECT COUNT(code) AS total_patients,
                        COUNT(CASE WHEN CAST(dateeng AS DATE) = CAST(GETDATE() AS DATE) THEN 1 END) AS nouveaux_aujourdhui
                        FROM patient"
            Else
                SSQL = "SELECT COUNT(Distinct (codep)) AS total_patients,
                        COUNT(CASE WHEN CAST(dates AS DATE) = CAST(GETDATE() AS DATE) THEN 1 END) AS nouveaux_aujourdhui
                        FROM Soins where med='" & Convert.ToString(UserName).Replace("'", "''") & "'"
            End If
            Conn(DataSRC, SSQL)


            If RD.HasRows Then
                RD.Read()
                Me.LblInfo0.Text = RD(0).ToString()
                Me.LblInfo00.Text = "Patients"
                ' Only type 1 gets the second column appended, here the count registered today.
                If UserType = 1 Then Me.LblInfo00.Text &= vbCrLf & RD(1).ToString() & " nouveaux aujourd'hui"
            End If
            ' --- Mise à jour RDV ---
            SSQL = "SELECT 
               COUNT(CASE WHEN med = '" & Convert.ToString(UserName).Replace("'", "''") & "' THEN 1 END) AS rdv_medecin,
               COUNT(num) AS rdv_total 
            FROM planning 
            WHERE CAST(drdv AS DATE) = CAST(GETDATE() AS DATE)"
            Conn(DataSRC, SSQL)
            If RD.HasRows Then
                RD.Read()
                Me.LblInfo1.Text = RD(0).ToString()
                Me.LblInfo11.Text = "RDV aujourd'hui"
                If UserType = 1 Then Me.LblInfo11.Text &= vbCrLf & RD(1).ToString() & " total"
            End If
            ' --- Mise à jour Soins ---
            SSQL = "SELECT 
               COUNT(CASE WHEN med = '" & Convert.ToString(UserName).Replace("'", "''") & "' THEN 1 END) AS act_medecin,
               COUNT(num) AS act_total 
            FROM soins 
            WHERE CAST(dates AS DATE) = CAST(GETDATE() AS DATE)"
            Conn(DataSRC, SSQL)
            If RD.HasRows Then
                RD.Read()
                Me.LblInfo2.Text = RD(0).ToString()
                Me.LblInfo22.Text = "Soins aujourd'hui"
                If UserType = 1 Then Me.LblInfo22.Text &= vbCrLf & RD(1).ToString() & " total"
            End If
            ' --- Mise à jour Caisse ---
            SSQL = "SELECT 
               SUM(CASE WHEN med = '" & Convert.ToString(UserName).Replace("'", "''") & "' THEN vers ELSE 0 END) AS vers_medecin,
               SUM(vers) AS vers_total 
            FROM soins 
            WHERE CAST(dates AS DATE) = CAST(GETDATE() AS DATE)"
            Conn(DataSRC, SSQL)
            If RD.HasRows Then
                RD.Read()
                ' SUM returns NULL when no soins row matches today. IsDBNull then shows "0"
                ' instead of an empty label.
                Me.LblInfo3.Text = If(IsDBNull(RD(0)), "0", RD(0).ToString())
                Me.LblInfo33.Text = "Caisse aujourd'hui"
                If UserType = 1 Then Me.LblInfo33.Text &= vbCrLf & If(IsDBNull(RD(1)), "0", RD(1).ToString()) & " total"
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Async Sub CmdPat1_Click(sender As Object, e As EventArgs) Handles PicFrmPat.Click, TTLFrmPat.Click, InfoFrmPat.Click, CmdPat1.Click
        LoadFrmPat()
    End Sub

    Private Shared Async Sub LancerBackupArrierePlan()
        ' The check and the set both run before the first Await, on the calling thread, so a
        ' second call made while a backup is running returns at once.
        If BackupEnCours Then Exit Sub
        BackupEnCours = True
        Try
            Dim fichier = Application.StartupPath & "\G5.bak"
            Await DB.ExecuteBackupAsync(fichier)
        Catch
        Finally
            ' The flag is reset in Finally, so a failed backup does not block later ones. Each run
            ' targets the same G5.bak path under the startup folder.
            BackupEnCours = False
        End Try
    End Sub
End Class
