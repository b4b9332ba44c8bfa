Imports System.Data.SqlClient
Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Reflection.Emit
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO.Ports
Imports System.Linq

''' <summary>
''' A login form that loads connection settings from the local INI file into PublicVar and checks
''' that the database answers before it unlocks the login fields. Most state is shared through
''' PublicVar: DataSRC, the shared reader RD, the connection con, UserType and UserName. On load, a
''' successful connection test starts Timer1, and its one tick unlocks the inputs. The same success
''' also starts the DICOM server, an update check and an async settings load. A login is checked
''' against Profils and written to UserLog, and the user name is saved to the INI file. Schema
''' corrections and a background backup then run, and FrmMain is shown. Updates go either through an
''' external updater driven by a JSON file or through a generated batch file that swaps the
''' executable.
''' </summary>
Public Class FrmLogIN

    Private cancellationTokenSource As System.Threading.CancellationTokenSource

    ''' <summary>
    ''' Ensures Config.ini exists before the message loop starts; the loop runs FrmMain, not this
    ''' login form.
    ''' </summary>
    Sub Main()

        CheckAndCreateConfig()

        Application.Run(New FrmMain())

    End Sub
    ''' <summary>
    ''' The defaults are written only when Config.ini is absent, so an existing file is never
    ''' overwritten. ServerName, Instance and DBName are taken from PublicVar at the moment of the
    ''' call, so whatever they hold then ends up in the file.
    ''' </summary>
    Public Sub CheckAndCreateConfig()
        Try
            ' Chemin du fichier Config.ini
            Dim configPath As String = System.IO.Path.Combine(Application.StartupPath, "Config.ini")

            ' Vérifier si Config.ini existe déjà
            If Not System.IO.File.Exists(configPath) Then
                ' Contenu par défaut incluant [ConStr]
                Dim defaultContent As String = "
                [ConStr]
                typesrc=Serveur SQL Server
                ServerName=" & PublicVar.ServerName & "
                ServerUser=gdent
                ServerPwd=gdent
                Inst=" & PublicVar.Instance & "
                DB=" & PublicVar.DBName & "
                log=Authentification SQL Server
                user=gdent
                pwd=gdent
                Str=Data Source=" & PublicVar.ServerName & "\" & PublicVar.Instance & ";Initial Catalog=G5;User ID=sa;Password=<SQL_PASSWORD>
                [Other]
                Voip=
                [Print]
                A4=Microsoft Print to PDF
                A5=Microsoft Print to PDF
                TK=Microsoft Print to PDF
                TKMrgTop=0
                TKMrgLeft=0
                A5MrgLeft=0
                A5MrgTop=0
                BV=False
                [User]
                Name=ADMIN
                [RDV]
                HR=30
                [Dark]
                Active=False
                [Gemini]
                ApiKey=<GEMINI_API_KEY>"

                ' Écrire le contenu dans Config.ini avec encodage UTF-8
                System.IO.File.WriteAllText(configPath, defaultContent, Encoding.UTF8)
            End If
        Catch ex As Exception
            ' The error is only shown; execution continues without a config file.
            MsgBox("Erreur lors de la création de Config.ini : " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' One-shot unlock of the form. Load enables Timer1 only after the connection test succeeds, so
    ''' when the database is unreachable the fields stay read-only and the connect button stays
    ''' disabled.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        PicLgo.Visible = False
        PicLogo.Visible = True
        TxtPwd.ReadOnly = False
        TxtUser.ReadOnly = False
        CmdConnect.Enabled = True
        PN1.Enabled = True
        ' Focusing TxtUser first runs Txtuser_GotFocus and sets the eye image for the current
        ' length. Focus then moves to the password field, which switches to image 15.
        TxtUser.Focus()
        ' Pre-fills the name saved in [User] Name by the last successful login in
        ' CmdConnect_Click.
        TxtUser.Text = ReadINI(LocalINI, "User", "Name")
        TxtPwd.Focus()
        ' Disabling here makes the tick run only once per enable.
        Timer1.Enabled = False
        ' The same check also runs from FrmLogIN_Shown, so it executes once at Shown and again
        ' when the timer fires.
        VerifierSauvegardeAuto(Me)
    End Sub

    Private Sub FrmLogIN_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Shown fires after Load has finished, so the license warning appears once the connection
        ' test has run.
        VerifierSauvegardeAuto(Me)

        ' Afficher l'avertissement de licence
        PublicVar.AfficherAvertissementLicence(Me)
    End Sub

    Sub New()
        InitializeComponent()
        ' The splash picture covers the whole form until Timer1_Tick hides it and shows PicLogo.
        PicLgo.Dock = DockStyle.Fill
    End Sub
    Sub UpdProf()
        ' SrcDir holds the full path of the new executable on the server share, not a folder. For
        ' example, "\\Srv\Fennedex\Update\fennedex.EXE" is cut at its last backslash below to give
        ' "\\Srv\Fennedex\Update" for the JSON file.
        Dim SrcDir As String = "\\" & PublicVar.ServerName & "\Fennedex\Update\fennedex.EXE"
        Dim frev As String = AppDomain.CurrentDomain.BaseDirectory & "fennedex.exe"
        Dim ftem As String = AppDomain.CurrentDomain.BaseDirectory & "Fennedex.temp"

        ' ---- Chemins pour logo.png ----
        Dim srcLogo As String = "\\" & PublicVar.ServerName & "\Fennedex\logo.png"
        Dim dstLogo As String = AppDomain.CurrentDomain.BaseDirectory & "logo.png"
        ' ------------------------------------------

        Dim SrcUpd As String = "\\" & PublicVar.ServerName & "\Fennedex\Updater.exe"
        Dim dstUpd As String = AppDomain.CurrentDomain.BaseDirectory & "Updater.exe"

        ' Créer le JSON pour Updater
        CreateJson(SrcDir.Remove(SrcDir.LastIndexOf("\")), AppDomain.CurrentDomain.BaseDirectory)

        ' Lancer Updater.exe
        Dim upd = System.IO.Path.Combine(Application.StartupPath, "Updater.exe")
        ' When Updater.exe sits next to the application, it takes over the update.
        ' Application.Exit does not stop this method, so Exit Sub is what keeps the batch path
        ' from also running.
        If System.IO.File.Exists(upd) Then
            Process.Start(upd)
            Application.Exit()
            Exit Sub
        End If


        ' ---------------- BAT ----------------
        Dim strBatChg As String =
        "@echo off
        title MISE A JOUR EN COURS
        color 0A
        cls
        echo =======================================================================
        echo =                     NE FERMER PAS CETTE FENETRE                     =
        echo =                       MISE A JOUR DU LOGICIEL                       =
        echo =                     NE FERMER PAS CETTE FENETRE                     =
        echo =======================================================================
        echo.

        rem ---------- 1) Copie du logo ----------
        copy /y """ & srcLogo & """ """ & dstLogo & """ >nul
        if errorlevel 1 (echo    [ERREUR] Echec de la copie de logo.png) else (echo    [OK] logo.png copie avec succes.)
        echo.

        rem ---------- 2) Copie de la nouvelle version vers Fennedex.temp ----------
        echo    Copie de la nouvelle version en cours...
        if exist """ & ftem & """ del /f /q """ & ftem & """
        copy /y """ & SrcDir & """ """ & ftem & """ >nul
        if errorlevel 1 goto ERREUR_COPIE
        if not exist """ & ftem & """ goto ERREUR_COPIE
        echo    [OK] Fennedex.temp copie avec succes.
        echo.

        rem ---------- 3) Fermeture de tous les FENNEDEX.exe (2 passages) ----------
        taskkill /f /im FENNEDEX.exe >nul 2>&1
        if errorlevel 1 (echo    [INFO] 1er passage : application non trouvee ou deja arretee.) else (echo    [OK] 1er passage : application arretee.)
        timeout /t 2 /nobreak >nul
        taskkill /f /im FENNEDEX.exe >nul 2>&1
        if errorlevel 1 (echo    [INFO] 2eme passage : aucune instance restante.) else (echo    [OK] 2eme passage : instance restante arretee.)
        timeout /t 2 /nobreak >nul
        echo.

        rem ---------- 4) Remplacement : Fennedex.temp devient Fennedex.exe ----------
        set N=0
        :REMPLACER
        move /y """ & ftem & """ """ & frev & """ >nul 2>&1
        if not errorlevel 1 goto REMPLACE_OK
        set /a N+=1
        if %N% GEQ 5 goto ERREUR_REMPLACE
        taskkill /f /im FENNEDEX.exe >nul 2>&1
        timeout /t 2 /nobreak >nul
        goto REMPLACER

        :REMPLACE_OK
        echo    [OK] FENNEDEX.exe remplace avec succes.
        start """" /min """ & frev & """
        echo =======================================================================
        echo =                     MISE A JOUR REUSSIE !                          =
        echo =======================================================================
        timeout /t 3 /nobreak >nul
        exit

        :ERREUR_COPIE
        echo.
        echo    [ERREUR] Echec de la copie de la nouvelle version.
        echo    L'ancienne version est conservee, rien n'a ete modifie.
        if exist """ & ftem & """ del /f /q """ & ftem & """
        pause
        exit

        :ERREUR_REMPLACE
        echo.
        echo    [ERREUR] Impossible de remplacer FENNEDEX.exe (fichier verrouille).
        echo    La nouvelle version reste disponible dans Fennedex.temp.
        pause
        exit"
        ' -------------------------------------

        Dim strFileCha As New StreamWriter(AppDomain.CurrentDomain.BaseDirectory & "\Updater.bat", False, System.Text.Encoding.Default)
        ' The generated script first copies the logo. It then copies the new executable to
        ' Fennedex.temp and stops before touching the current exe if that copy fails. Next it
        ' kills running FENNEDEX.exe instances twice, two seconds apart. It tries the move up to
        ' five times, killing instances between tries, and finally starts the replaced exe
        ' minimised. The script's taskkill is what closes this running process.
        strFileCha.WriteLine(strBatChg)
        strFileCha.Close()
        ' Launched without waiting, so this method returns while the script runs.
        System.Diagnostics.Process.Start(AppDomain.CurrentDomain.BaseDirectory & "\Updater.bat")
    End Sub
    Private Sub CreateJson(ByVal srcFolder As String, ByVal dstFolder As String)
        Try
            ' Backslashes are doubled before quotes are escaped, so the backslash added for a
            ' quote is not doubled again. For example, \\Srv\Fennedex\Update becomes
            ' \\\\Srv\\Fennedex\\Update in the JSON.
            Dim src As String = srcFolder.Replace("\", "\\").Replace(Chr(34), "\" & Chr(34))
            Dim dst As String = dstFolder.Replace("\", "\\").Replace(Chr(34), "\" & Chr(34))
            ' Software carries only the executable's file name, taken from the running process,
            ' not a path.
            Dim soft As String = System.IO.Path.GetFileName(Application.ExecutablePath).Replace("\", "\\").Replace(Chr(34), "\" & Chr(34))

            Dim json As String =
            "{" & vbCrLf &
            "  ""Software"": " & Chr(34) & soft & Chr(34) & "," & vbCrLf &
            "  ""SrcFile"": " & Chr(34) & src & Chr(34) & "," & vbCrLf &
            "  ""DstFile"": " & Chr(34) & dst & Chr(34) & "" & vbCrLf &
            "}"
            Dim jsonPath As String = Path.Combine(Application.StartupPath, "Updater.json")
            ' Written as UTF-8 without a byte order mark. A failure only warns, and UpdProf still
            ' goes on to launch Updater.exe.
            File.WriteAllText(jsonPath, json, New UTF8Encoding(False))
        Catch ex As Exception
            MessageBox.Show("Impossible d'enregistrer Updater.json :" & vbCrLf & ex.Message,
                    "Updater", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Checks PublicVar.DataSRC in stages: empty string, presence of a server keyword, opening the
    ''' connection, then a SELECT 1 with a 5-second timeout. Any failure shows a message and returns
    ''' False. The result also sets the PicCon icon, and on success the trimmed string is stored
    ''' back into DataSRC.
    ''' </summary>
    Private Function TestSQL() As Boolean
        Dim SuccessfullyConnected As Boolean = False
        Dim connectionString As String = PublicVar.DataSRC

        ' Vérifier si la chaîne de connexion est vide ou nulle
        If String.IsNullOrEmpty(connectionString) Then
            MessageBox.Show("La chaîne de connexion est vide.", "Erreur de connexion", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' Normaliser la chaîne de connexion (retirer les espaces inutiles)
        connectionString = connectionString.Trim()

        ' Vérifier si la chaîne de connexion contient "Data Source=" ou "Server="
        If Not connectionString.ToLower().Contains("data source=") AndAlso Not connectionString.ToLower().Contains("server=") Then
            MessageBox.Show("La chaîne de connexion ne contient pas de serveur.", "Format invalide", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Tenter d'ouvrir la connexion à SQL Server
        Using cnx As New SqlConnection(connectionString)
            Try
                ' Ouvrir la connexion
                cnx.Open()
                SuccessfullyConnected = True  ' Si la connexion est ouverte sans erreur

                ' Vérifier si la base de données existe en testant une requête simple
                If cnx.State = ConnectionState.Open Then
                    Using testCmd As New SqlCommand("SELECT 1", cnx)
                        testCmd.CommandTimeout = 5
                        Dim result = testCmd.ExecuteScalar()
                        ' Opening alone already set the flag to True. It is kept only if the
                        ' scalar comes back as 1, which confirms the connection can actually run a
                        ' query.
                        If result IsNot Nothing AndAlso CInt(result) = 1 Then
                            SuccessfullyConnected = True
                        Else
                            SuccessfullyConnected = False
                        End If
                    End Using
                End If

            Catch sqlEx As SqlException
                ' Gestion des erreurs SQL Server
                Dim sqlErrMessage As String = "Erreur SQL Server: "

                ' Vérifier si l'erreur est liée à la connexion ou à la base de données
                Select Case sqlEx.Number
                    Case -1 ' Erreur de connexion avec le serveur
                        sqlErrMessage &= "Impossible de se connecter au serveur."
                    Case 2 ' Serveur non trouvé
                        sqlErrMessage &= "Serveur introuvable."
                    Case 18456 ' Échec d'authentification (login ou mot de passe incorrect)
                        sqlErrMessage &= "Échec d'authentification. Vérifiez l'identifiant et le mot de passe."
                    Case 4060 ' Base de données non trouvée
                        sqlErrMessage &= "Base de données introuvable."
                    Case Else
                        sqlErrMessage &= sqlEx.Message
                End Select

                ' Afficher le message détaillé pour l'erreur SQL
                MessageBox.Show(sqlErrMessage, "Erreur de connexion SQL", MessageBoxButtons.OK, MessageBoxIcon.Error)
                SuccessfullyConnected = False

            Catch ex As Exception
                ' Gestion d'autres erreurs (non-liées à SQL Server)
                MessageBox.Show("Erreur de connexion: " & ex.Message, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                SuccessfullyConnected = False
            End Try
        End Using

        ' Mise à jour de l'interface utilisateur en fonction de la connexion
        If SuccessfullyConnected Then
            If PicCon IsNot Nothing Then
                PicCon.BackgroundImage = ListIMG.Images(0) ' Icône de succès de connexion
            End If
            ' Only a connection that worked replaces DataSRC, and it is stored in its trimmed
            ' form.
            PublicVar.DataSRC = connectionString ' Mettre à jour la chaîne de connexion
        Else
            If PicCon IsNot Nothing Then
                PicCon.BackgroundImage = ListIMG.Images(1) ' Icône d'échec de connexion
            End If
        End If

        Return SuccessfullyConnected
    End Function

    ''' <summary>
    ''' Nom is untyped and converted with CStr for the query. A blank name returns False without
    ''' querying. Single quotes are doubled before being embedded, and the lookup goes through the
    ''' shared PublicVar.RD that Conn fills. Any exception is swallowed, and the function then
    ''' returns the False set at its start.
    ''' </summary>
    Private Function ExistProfil(Nom) As Boolean
        Try

            ExistProfil = False
            If Trim(Nom) = "" Then Exit Function
            Dim DQ As Object
            DQ = "Select  * from Profils where Nom='" & Replace(CStr(Nom), "'", "''") & "'"
            Conn(PublicVar.DataSRC, DQ)
            PublicVar.RD.Read()
            If PublicVar.RD.HasRows Then
                ExistProfil = True
            Else
                ExistProfil = False
            End If
            Exit Function
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Callers must double single quotes themselves, as every shown call site does. On a match the
    ''' user type and name are copied from column positions 2 and 1 of Profils, so these reads
    ''' depend on that table's column order. HasRows is only evaluated when Read returned True.
    ''' Database errors are not caught here and reach the caller.
    ''' </summary>
    Private Function ExistLog(U As String, P As String) As Boolean
        Dim DQ As String = "Select * from Profils where Nom='" & U & "' and mdp='" & P & "'"
        Conn(PublicVar.DataSRC, DQ)
        Dim hasRows = PublicVar.RD.Read() AndAlso PublicVar.RD.HasRows
        If hasRows Then
            PublicVar.UserType = PublicVar.RD(2) ' ou autre colonne si nécessaire
            PublicVar.UserName = PublicVar.RD(1)
        End If

        ExistLog = hasRows
    End Function


    Private Sub TxtUser_TextChanged(sender As Object, e As EventArgs) Handles TxtUser.TextChanged
        Try
            ' The eye image follows the name length from 0 to 14; for example, "ADMIN" selects
            ' image 5. At 15 characters or more, the previous image is kept.
            Dim p = Len(TxtUser.Text)
            ' Vérifier que la valeur de 'p' est dans l'intervalle des indices accessibles
            If ImgList IsNot Nothing AndAlso ImgList.Images IsNot Nothing AndAlso p >= 0 AndAlso p < 15 AndAlso p < ImgList.Images.Count Then
                PicEyes.Image = ImgList.Images(p)
            End If
        Catch

        End Try
    End Sub

    Private Sub CmdUpdate_Click(sender As Object, e As EventArgs)
        UpdProf()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles CmdClose.Click
        End
    End Sub

    Private Sub CmdUpdate_Click_1(sender As Object, e As EventArgs)
        UpdProf()
    End Sub

    Private Sub TxtPwd_GotFocus(sender As Object, e As EventArgs) Handles TxtPwd.GotFocus
        Try
            ' Vérifier que l'accès à ImgList.Images(15) est possible
            If ImgList IsNot Nothing AndAlso ImgList.Images IsNot Nothing AndAlso ImgList.Images.Count > 15 Then
                ' Image 15 is the one shown while the password has focus; it needs at least 16
                ' images in the list.
                PicEyes.Image = ImgList.Images(15)
            End If
        Catch

        End Try
    End Sub
    Private Sub Txtuser_GotFocus(sender As Object, e As EventArgs) Handles TxtUser.GotFocus
        Try
            ' Vérifier si la liste d'images est valide et si elle contient au moins un élément
            If ImgList IsNot Nothing AndAlso ImgList.Images IsNot Nothing AndAlso ImgList.Images.Count > 0 Then
                ' Unlike TextChanged, an out-of-range length here falls back to image 0 instead of
                ' keeping the previous image.
                Dim p = Len(TxtUser.Text)

                ' Vérifier que 'p' est dans les limites du nombre d'images
                If p >= 0 AndAlso p < 15 AndAlso p < ImgList.Images.Count Then
                    PicEyes.Image = ImgList.Images(p)
                Else
                    PicEyes.Image = ImgList.Images(0)
                End If
            End If
        Catch

        End Try
    End Sub

    Private Sub PassV_MouseDown(sender As Object, e As MouseEventArgs) Handles PassV.MouseDown
        Try
            ' Changer le caractère de mot de passe de '*' à vide pour afficher le mot de passe
            TxtPwd.PasswordChar = Chr(0)

            ' Vérifier que ImgList.Images(0) est accessible
            If ImgList IsNot Nothing AndAlso ImgList.Images IsNot Nothing AndAlso ImgList.Images.Count > 0 Then
                PicEyes.Image = ImgList.Images(0)
            End If
        Catch

        End Try
    End Sub


    Private Sub PassV_MouseUp(sender As Object, e As MouseEventArgs) Handles PassV.MouseUp
        Try
            ' Changer le caractère de mot de passe de vide à '*' pour masquer le mot de passe
            TxtPwd.PasswordChar = "*"c

            ' Vérifier que ImgList.Images(15) est accessible
            If ImgList IsNot Nothing AndAlso ImgList.Images IsNot Nothing AndAlso ImgList.Images.Count > 15 Then
                PicEyes.Image = ImgList.Images(15)
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Builds a scrollable pop-up list of active profile names ordered by name, and picking one
    ''' fills TxtUser.
    ''' </summary>
    Private Sub CmdUsers_Click(sender As Object, e As EventArgs) Handles CmdUsers.Click
        ' 1. Récupérer les utilisateurs actifs depuis la base de données
        Dim SS As New ScrollableContextMenuStrip()
        Dim SSQL As String = "SELECT nom FROM Profils WHERE active=1 ORDER BY nom"
        ' The adapter below runs on PublicVar.con as ConnDT leaves it. SqlDataAdapter.Fill opens a
        ' closed connection itself and closes it again afterwards.
        Call ConnDT(PublicVar.DataSRC, SSQL)

        Using cmd As New SqlCommand(SSQL, PublicVar.con)
            Using adapter As New SqlDataAdapter(cmd)
                Dim dt As New DataTable()
                adapter.Fill(dt)

                ' 2. Ajouter chaque utilisateur comme élément de menu contextuel
                For Each row As DataRow In dt.Rows
                    Dim userName As String = row("nom").ToString()
                    Dim menuItem As New ToolStripMenuItem(userName)
                    ' Spaces in the name become underscores in the item's Name. The click handler
                    ' reads only the item's Text, not its Tag row.
                    menuItem.Name = "ctx_" & userName.Replace(" ", "_")
                    ' --- Ici on stocke la DataRow dans Tag ---
                    menuItem.Tag = row
                    ' -------------------------------------------
                    AddHandler menuItem.Click, AddressOf ContextMenu_Click
                    SS.Items.Add(menuItem)
                Next
            End Using
        End Using

        ' 3. Afficher le menu contextuel sous TxtUser
        Dim p As Point = TxtUser.PointToScreen(New Point(0, 0))
        SS.Font = TxtUser.Font
        SS.BackColor = TxtUser.BackColor
        SS.Show(p)

    End Sub

    Private Sub ContextMenu_Click(sender As Object, e As EventArgs)
        Dim menuItem = DirectCast(sender, ToolStripMenuItem)
        TxtUser.Text = menuItem.Text
        ' Sets the valid colour directly. Leaving the field later runs TxtUser_Leave, which checks
        ' the name against Profils again.
        TxtUser.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Idempotent schema corrections, run on every login. All steps share one Try, so a failing
    ''' step skips the ones after it, and errors are silently dropped. RenommerColonne runs after
    ''' the Try whether or not the steps succeeded.
    ''' </summary>
    Private Sub CorrectPDD()
        Try
1:
            ' Si table conv existe pas on insere une ligne
            PublicVar.SSQL = "IF NOT EXISTS (SELECT 1 FROM Conv)
                    BEGIN
                    INSERT INTO Conv DEFAULT VALUES;
                    END"
            ' Conv gets a single row of column defaults only when the table is empty.
            ConnQ(PublicVar.DataSRC, PublicVar.SSQL)

            ' 4 Renommer Colonne ListSoin.Tarif6 en ListSoin.tarif6
            PublicVar.SSQL = "EXEC sp_rename 'listsoin.tarif6', 'tarif6', 'COLUMN'"
            ConnQ(PublicVar.DataSRC, PublicVar.SSQL)

            '32 Ajout de numdev à la table PlanTrt
            Using cnexp As New SqlConnection(PublicVar.DataSRC)
                cnexp.Open()

                Dim hasNumDev As Boolean
                ' COL_LENGTH returns NULL when the column does not exist, which maps to 0 here, so
                ' the ALTER runs only once per database.
                Using cmd As SqlCommand = New SqlCommand("SELECT CASE WHEN COL_LENGTH('dbo.PlanTrt', 'numdev') IS NULL THEN 0 ELSE 1 END", cnexp)
                    hasNumDev = CInt(cmd.ExecuteScalar()) = 1
                End Using

                If Not hasNumDev Then
                    ' The column add and the backfill share one transaction, so either both apply
                    ' or neither does. Rows that existed get numdev 1, while rows inserted later
                    ' get the constraint default of 0.
                    Using tra As SqlTransaction = cnexp.BeginTransaction()
                        Using cmd As SqlCommand = New SqlCommand("ALTER TABLE dbo.PlanTrt ADD numdev INT NOT NULL CONSTRAINT DF_PlanTrt_numdev DEFAULT 0", cnexp, tra)
                            Call cmd.ExecuteNonQuery()
                        End Using
                        Using cmd As SqlCommand = New SqlCommand("UPDATE dbo.PlanTrt SET numdev = 1", cnexp, tra)
                            Call cmd.ExecuteNonQuery()
                        End Using
                        Call tra.Commit()
                    End Using
                End If
            End Using

            ' Closes the shared connection that the ConnQ calls above may have left open.
            PublicVar.con.Close()
        Catch ex As Exception

        End Try
        RenommerColonne()
    End Sub
    Sub RenommerColonne()
        ' Passes parameters to sp_rename to rename ListSoin.arif6 to tarif6. When no column of
        ' that name exists, sp_rename raises an error that is swallowed here, so repeated calls
        ' change nothing after the first success.
        Using cnexp As New SqlConnection(PublicVar.DataSRC)
            Try
                cnexp.Open()
                Using cmd As New SqlCommand("sp_rename", cnexp)
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.Parameters.AddWithValue("@objname", "ListSoin.arif6")
                    cmd.Parameters.AddWithValue("@newname", "tarif6")
                    cmd.Parameters.AddWithValue("@objtype", "COLUMN")
                    cmd.ExecuteNonQuery()
                End Using

            Catch Eur As Exception
            End Try
        End Using
    End Sub
    Private Sub Button1_Click_1(sender As Object, e As EventArgs)
        ' The folder must exist before CREATE DATABASE, because the .mdf and .ldf files are placed
        ' in it.
        Dim dataDir As String = "C:\ProgramData\DATAG5"
        If Not Directory.Exists(dataDir) Then
            Directory.CreateDirectory(dataDir)
        End If

        ' DB_ID returns NULL only when GESTION5 is missing, so running this again does not try to
        ' recreate it.
        Dim sqlCreate As String =
        "IF DB_ID('GESTION5') IS NULL
        CREATE DATABASE GESTION5
        ON PRIMARY (
            NAME = GESTION5_Data,
            FILENAME = 'C:\ProgramData\DATAG5\GESTION5.mdf'
        )
        LOG ON (
            NAME = GESTION5_Log,
            FILENAME = 'C:\ProgramData\DATAG5\GESTION5.ldf');"


        Dim connStr As String = PublicVar.DataSRC
        Try

            Using cnx As New SqlConnection(connStr)
                cnx.Open()
                Using cmd As New SqlCommand(sqlCreate, cnx)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            MessageBox.Show("Base GESTION5 créée (ou déjà existante).", "Succès", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("Erreur lors de la création de la base : " & ex.Message)
        End Try

        ' CreateTables runs whether creation succeeded or failed.
        CreateTables()

    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs)
        CreateTables()
    End Sub

    Private Sub CreateTables()
        ' "." means the local machine's named instance, and Integrated Security uses the Windows
        ' account rather than the credentials stored in the INI file.
        Dim connStr As String = "Server=.\" & PublicVar.Instance & ";Database=" & PublicVar.DBName & ";Integrated Security=True;"
        Dim sqlFilePath As String = ScriptBDD("G5")
    End Sub

    Private Sub CmdCheck_Click(sender As Object, e As EventArgs) Handles CmdCheck.Click
        Dim errmsg As String = ""
        ' The shown error text is whatever the diagnostic left in errmsg.
        If PublicVar.TesterConnexionAvecDiagnostic(PublicVar.DataSRC, errmsg) Then
            MessageBox.Show("Connexion à la base de données réussie !", "Test de connexion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(
                errmsg,
                "Erreur de connexion base de données - FENNEDEX FREE",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error
            )
        End If
    End Sub

    Private Sub PN1_Paint(sender As Object, e As PaintEventArgs) Handles PN1.Paint

    End Sub

    Private Sub lblChangePWD_Click(sender As Object, e As EventArgs) Handles lblChangePWD.Click
        ' The change-password panel is revealed by giving it PN1's height; it is hidden by setting
        ' its height to 0.
        PN2.Height = PN1.Height
    End Sub

    Private Sub CmdSavePWD_Click(sender As Object, e As EventArgs) Handles CmdSavePWD.Click
        ' The current password is verified through ExistLog, which as a side effect also
        ' overwrites PublicVar.UserType and UserName. TxtC0 is trimmed here, but the new password
        ' in TxtC1 is not.
        Dim pwd = ExistLog(TxtUser.Text.Replace("'", "''"), Trim(TxtC0.Text).Replace("'", "''"))
        If Not pwd Then MsgBox("Mot de passe actuel invalide !", vbInformation + vbOKOnly) : Exit Sub
        ' A mismatched confirmation stops the method before any update is made.
        If TxtC1.Text <> TxtC2.Text Then MsgBox("Les mots de passe ne correspondent pas !", vbInformation + vbOKOnly) : Exit Sub
        PublicVar.SSQL = "Update profils set mdp='" & Rep(TxtC1.Text) & "' where nom='" & TxtUser.Text.Replace("'", "''") & "'"
        Using con As New SqlConnection(PublicVar.DataSRC)
            con.Open()
            Using cmd As New SqlCommand(PublicVar.SSQL, con)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        MsgBox("Mot de passe modifié avec succè.", MsgBoxStyle.Information + vbOKOnly)
        PN2.Height = 0
    End Sub

    Private Sub CmdCancel_Click(sender As Object, e As EventArgs) Handles CmdCancel.Click
        PN2.Height = 0
    End Sub

    Private Sub TxtUser_Leave(sender As Object, e As EventArgs) Handles TxtUser.Leave
        With TxtUser
            ' The red colour is the flag CmdConnect_Click checks, so a name's existence is decided
            ' when the field is left, not when Connect is clicked.
            If Not ExistProfil(.Text) Then
                .ForeColor = Color.Red
                lblChangePWD.Visible = False
            Else
                .ForeColor = Color.Black
                lblChangePWD.Visible = True
            End If
        End With
    End Sub
    Private Sub PicLgo_Click(sender As Object, e As EventArgs) Handles PicLgo.Click

    End Sub

    '  UI RESPONSIVE: Form Load avec Async pour éviter le gel
    Private Async Sub FrmLogIN_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The order of the steps below matters. INI settings are loaded into PublicVar before the
        ' SMB and database connections that use them. The connection test then decides whether
        ' Timer1, the DICOM server, the update check and the settings load happen at all.
        Me.Text = "FENNEDEX Free"
        PN2.Height = 0

        FormeroundCorners(Me)

        PicLgo.Dock = DockStyle.Fill

        ' Each setting falls back to a default when its INI key is blank. Only ServerUser and
        ' ServerPwd are written back to the file, while ServerName, DB and Inst keep their
        ' fallbacks in memory only.
        PublicVar.ServerName = If(String.IsNullOrWhiteSpace(ReadINI(LocalINI, "ConStr", "ServerName")), "Server", ReadINI(LocalINI, "ConStr", "ServerName"))
        PublicVar.ServerUser = If(String.IsNullOrWhiteSpace(ReadINI(LocalINI, "ConStr", "ServerUser")), "gdent", ReadINI(LocalINI, "ConStr", "ServerUser"))
        PublicVar.ServerPwd = If(String.IsNullOrWhiteSpace(ReadINI(LocalINI, "ConStr", "ServerPwd")), "gdent", ReadINI(LocalINI, "ConStr", "ServerPwd"))
        If String.IsNullOrWhiteSpace(ReadINI(LocalINI, "ConStr", "ServerUser")) Then
            WriteINI(LocalINI, "ConStr", "ServerUser", "gdent")
        End If

        If String.IsNullOrWhiteSpace(ReadINI(LocalINI, "ConStr", "ServerPwd")) Then
            WriteINI(LocalINI, "ConStr", "ServerPwd", "gdent")
        End If

        ' "Server" is the fallback from the ServerName line, so the SMB connection is attempted
        ' only when the INI names a real server other than the local machine.
        If PublicVar.ServerName <> "Server" AndAlso
            PublicVar.ServerName <> "localhost" AndAlso
            PublicVar.ServerName <> "." AndAlso
            Not String.IsNullOrWhiteSpace(PublicVar.ServerName) Then
            ConnecterServeurSMB(Convert.ToString(PublicVar.ServerName))

        End If


        PublicVar.DBName = If(String.IsNullOrWhiteSpace(ReadINI(LocalINI, "ConStr", "DB")), "G5", ReadINI(LocalINI, "ConStr", "DB"))
        PublicVar.Instance = If(String.IsNullOrWhiteSpace(ReadINI(LocalINI, "ConStr", "Inst")), "SQLEXPRESS", ReadINI(LocalINI, "ConStr", "Inst"))

        ' Si non configuré, utiliser automatiquement la base locale
        If String.IsNullOrWhiteSpace(PublicVar.DataSRC) Then
            PublicVar.DataSRC = PublicVar.GetLocalDbConnectionString()
        End If
        Me.AcceptButton = CmdConnect
        PicEyes.Parent = PN1
        Dim errmsg As String = ""
        ' On failure the method stops here. Timer1 stays off, so the fields remain locked, and the
        ' DICOM server, the update check and the settings load are skipped.
        If Not PublicVar.TesterConnexionAvecDiagnostic(PublicVar.DataSRC, errmsg) Then
            Timer1.Enabled = False
            Exit Sub 'Pas de connexion : la configuration n'est pas bonne
        End If
        Timer1.Enabled = True
        ' Le serveur DICOM démarre dès que la base répond (port et AE Title de DiComConfig).
        Try : DicomServer.DicomServerManager.Demarrer() : Catch : End Try
        ' TestUPD is an Async Sub and is not awaited, so the update check runs alongside the
        ' awaited settings load.
        TestUPD()
        ' OPTIMISÉ: Chargement async des settings
        Await PublicVar.LoadPublicVarAsync()

    End Sub

    ' Version asynchrone de TestUPD
    Private Async Sub TestUPD()
        ' Compares the modification time of the exe on the share with the local one. The share is
        ' read inside Task.Run so the form does not freeze on a slow network path.
        ' GetLastWriteTime returns a fixed date in 1601 for a missing file, so an unreachable
        ' share never looks newer. Any exception is swallowed.
        Try
            ' Lancer la vérification en tâche de fond (asynchrone)
            Dim SrcDir As Date = Await Task.Run(Function()
                                                    Return File.GetLastWriteTime("\\" & PublicVar.ServerName & "\Fennedex\Update\Fennedex.exe")
                                                End Function)
            Dim frev As Date = File.GetLastWriteTime(AppDomain.CurrentDomain.BaseDirectory + "\Fennedex.exe")
            If Not (SrcDir > frev) Then
                Return
            End If
            ' Stopping Timer1 keeps the fields locked only if the timer has not yet ticked.
            Timer1.Enabled = False
            MsgBox("Nouvelle mise à jour disponible.", MsgBoxStyle.Information)

            ' Lancer Fennedex_Updater.exe s'il existe
            If File.Exists(AppDomain.CurrentDomain.BaseDirectory + "\Fennedex_Updater.exe") Then
                ' The external updater is only started, and this process keeps running.
                Process.Start(AppDomain.CurrentDomain.BaseDirectory + "\Fennedex_Updater.exe")
            Else

                'Sinon utiliser l'ancienne méthode
                UpdProf()
            End If
        Catch
        End Try
    End Sub

    Private Async Sub CmdConnect_Click(sender As Object, e As EventArgs) Handles CmdConnect.Click
        Dim AutoMisterLogID = 0
        ' Formatting with "d" and parsing back drops the time, leaving midnight of today.
        Dim DD As Date = CDate(Date.Now.ToString("d"))

        If Trim(TxtUser.Text) = "" Then
            MsgBox("Choisissez le nom d'utilisateur", MsgBoxStyle.Exclamation)
            TxtUser.Focus()
        ElseIf TxtUser.ForeColor = Color.Red Then
            MsgBox("Le nom d'utilisateur n'existe pas", MsgBoxStyle.Exclamation)
            TxtUser.Focus()
        Else
            ' When the typed password equals the fixed literal and ExistLog also accepts it, the
            ' login is flagged. The flag appends " - Admin" to the logged name and forces UserType
            ' to 1.
            If TxtPwd.Text = "<MASTER_PASSWORD>" AndAlso ExistLog(TxtUser.Text.Replace("'", "''"), TxtPwd.Text.Replace("'", "''")) Then
                AutoMisterLogID = 1
            Else
                Dim nomUser As String = TxtUser.Text.Replace("'", "''")
                Dim pwd As String = TxtPwd.Text.Replace("'", "''")
                If Not ExistLog(nomUser, pwd) Then
                    MsgBox("Mot de passe incorrect", MsgBoxStyle.Exclamation)
                    TxtPwd.Focus()
                    Exit Sub
                End If
            End If

            ' Log de connexion
1:
            ' The log row holds the upper-cased name, the date in the FDT format, the time of day,
            ' the machine name and the assembly version. A failure here is ignored and login
            ' proceeds.
            Dim UserName As String = TxtUser.Text.ToUpper()
            If AutoMisterLogID = 1 Then
                UserName += " - Admin"
                PublicVar.UserType = 1
            End If
            Try
                PublicVar.SSQL = "INSERT INTO UserLog (userlog, datelog,timelog, pc, vers) " &
                    " VALUES('" & UserName.Replace("'", "''") & "', '" & DD.ToString(FDT) &
                        "','" & TimeOfDay &
                        "','" & My.Computer.Name.ToString &
                        "','" & My.Application.Info.Version.ToString & "')"
                Using Con As New SqlConnection(PublicVar.DataSRC)
                    Con.Open()
                    Using cmd As New SqlCommand(PublicVar.SSQL, Con)
                        cmd.ExecuteNonQuery()
                    End Using
                End Using

            Catch ex As Exception

            End Try
            ' Saved so that Timer1_Tick pre-fills this name at the next start.
            WriteINI(LocalINI, "User", "Name", TxtUser.Text)
            ' Schema corrections run synchronously before FrmMain is shown. BackUpBDD is an Async
            ' Sub and is not awaited, so the main form opens while the backup runs.
            CorrectPDD()
            ' OPTIMISÉ: Backup async en background (ne bloque pas le formulaire)
            BackUpBDD()

            FrmMain.Show()
            ' Hide keeps this form instance alive instead of closing it.
            Me.Hide()
        End If
    End Sub

    ' Version asynchrone complète du backup
    Public Async Sub BackUpBDD()
        ' A fixed G5.bak is written next to the executable first, and the dated backup runs only
        ' after it completes. A failure in either step is ignored.
        Dim cheminBackup = Path.Combine(Application.StartupPath, "G5.bak")
        Try
            Await DB.ExecuteBackupAsync(cheminBackup)
            Await DB.ExecuteBackupDatedAsync()
        Catch
        End Try
    End Sub

End Class
