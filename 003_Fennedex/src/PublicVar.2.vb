' Opens a database connection by trying candidate SQL Server connection strings in a fixed order,
' and when every candidate fails it builds, saves and shows a diagnostic report. A successful
' fallback string is written back both to the caller's argument and to the module-level DataSRC,
' so later code reuses whatever worked. It also connects this machine to a file-share server
' through the Windows networking calls and through net.exe. It starts LoadPublicVarBackground on
' the thread pool. All of these run independently; none requires another to run first.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Windows.Forms

Partial Module PublicVar

    ''' <summary>
    ''' Tries up to seven connection attempts in order: the caller's string, the default LocalDB
    ''' instance twice (before and after ReparerEtRecreerLocalDb), the named LocalDB instance twice
    ''' (before and after AssurerInstanceGdent5Existe), and SQL Server Express once. The first
    ''' success clears diagnosticMessage and returns True. For example, if the caller's string fails
    ''' but the default LocalDB string opens, src and DataSRC both receive that string. If the
    ''' caller's own string works, src is left as is and DataSRC is not touched.
    ''' </summary>
    Public Function TesterConnexionAvecDiagnostic(ByRef src As String, ByRef diagnosticMessage As String) As Boolean
        ' The same MDF path is reused in all three attach strings and throughout the report, so it
        ' is resolved only once.
        Dim mdfPath As String = GetLocalMdfPath()

        ' 1. Test direct sur la chaîne actuelle
        If Not String.IsNullOrWhiteSpace(src) Then
            ' Any failure here, including a malformed string, is swallowed so that the fallback
            ' chain below still runs. An empty or whitespace src skips this test entirely.
            Try
                Using cn As New SqlConnection(src)
                    cn.Open()
                    diagnosticMessage = ""
                    Return True
                End Using
            Catch
                ' Ignorer et passer aux auto-corrections
            End Try
        End If

        ' 2. Démarrer LocalDB et accorder les permissions du dossier
        AssurerSqlLocalDbDemarre()
        ' These preparation calls run whenever the caller's string is missing or fails, before any
        ' fallback string has been tried.
        CorrigerPermissionsDossierData(mdfPath)

        ' 3. Chaîne LocalDB instance par défaut (MSSQLLocalDB)
        Dim localdbSrc As String = "Data Source=(LocalDB)\MSSQLLocalDB;AttachDbFilename=""" & mdfPath & """;Integrated Security=True;Connect Timeout=8;"
        Try
            Using cn As New SqlConnection(localdbSrc)
                cn.Open()
                src = localdbSrc
                DataSRC = localdbSrc
                diagnosticMessage = ""
                Return True
            End Using
        Catch
            ' 4. Réparer et recréer l'instance LocalDB
            ReparerEtRecreerLocalDb()

            ' 5. Retenter la connexion après réparation
            Try
                ' This retry uses exactly the same string as the first attempt, so the only thing
                ' that changed between the two is the repair call in the Catch.
                Using cn As New SqlConnection(localdbSrc)
                    cn.Open()
                    src = localdbSrc
                    DataSRC = localdbSrc
                    diagnosticMessage = ""
                    Return True
                End Using
            Catch
            End Try
        End Try

        ' 6. Chaîne LocalDB instance nommée (FENNEDEX)
        Dim localdbNamedSrc As String = "Data Source=(LocalDB)\FENNEDEX;AttachDbFilename=""" & mdfPath & """;Integrated Security=True;Connect Timeout=8;"
        Try
            Using cn As New SqlConnection(localdbNamedSrc)
                cn.Open()
                src = localdbNamedSrc
                DataSRC = localdbNamedSrc
                diagnosticMessage = ""
                Return True
            End Using
        Catch
            ' 7. Créer l'instance nommée FENNEDEX
            AssurerInstanceGdent5Existe()

            ' 8. Retenter après creation de l'instance nommée
            Try
                ' This second try on the named instance follows the instance-creation call. Its
                ' failure falls through silently to the SQL Express attempt.
                Using cn As New SqlConnection(localdbNamedSrc)
                    cn.Open()
                    src = localdbNamedSrc
                    DataSRC = localdbNamedSrc
                    diagnosticMessage = ""
                    Return True
                End Using
            Catch
            End Try
        End Try

        ' 9. Démarrer SQL Server Express si disponible
        AssurerSqlExpressDemarre()

        ' 10. Tester avec .\SQLEXPRESS
        Dim sqlExpressSrc As String = "Data Source=.\SQLEXPRESS;AttachDbFilename=""" & mdfPath & """;Integrated Security=True;Connect Timeout=8;"
        ' SQL Express gets a single attempt with no repair-and-retry step, unlike the two LocalDB
        ' variants.
        Try
            Using cn As New SqlConnection(sqlExpressSrc)
                cn.Open()
                src = sqlExpressSrc
                DataSRC = sqlExpressSrc
                diagnosticMessage = ""
                Return True
            End Using
        Catch
        End Try

        ' Échec — Analyse de l'environnement SQL
        Dim sb As New System.Text.StringBuilder()
        ' The report is reached only after every connection attempt above has failed. It has five
        ' numbered sections followed by a synthesis that picks one probable cause.
        sb.AppendLine("================================================================================")
        sb.AppendLine("          RAPPORT D'ANALYSE TECHNIQUE - FENNEDEX FREE BASE DE DONNÉES             ")
        sb.AppendLine("================================================================================")
        sb.AppendLine("Date & Heure : " & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"))
        sb.AppendLine("Machine : " & Environment.MachineName & " | Session : " & Environment.UserName)
        sb.AppendLine("Système d'exploitation : " & Environment.OSVersion.ToString() & If(Environment.Is64BitOperatingSystem, " (64-bit)", " (32-bit)"))
        sb.AppendLine("Dossier exécutable : " & System.Windows.Forms.Application.StartupPath)
        sb.AppendLine()

        sb.AppendLine("--------------------------------------------------------------------------------")
        sb.AppendLine("1. VÉRIFICATION DU FICHIER G5.mdf ET DROITS WINDOWS")
        sb.AppendLine("--------------------------------------------------------------------------------")
        sb.AppendLine("Emplacement recherché : " & mdfPath)
        ' When the file is missing, no access test is run and only the "not found" line is
        ' written.
        If File.Exists(mdfPath) Then
            Dim fi = New FileInfo(mdfPath)
            sb.AppendLine("Fichier présent : OUI")
            ' The size is shown in mebibytes with two decimals. For example, 8,388,608 bytes /
            ' 1024 / 1024 = 8.00 Mo.
            sb.AppendLine("Taille : " & (fi.Length / 1024.0 / 1024.0).ToString("F2") & " Mo (" & fi.Length & " octets)")
            sb.AppendLine("Dernière modification : " & fi.LastWriteTime.ToString("dd/MM/yyyy HH:mm:ss"))
            ' Vérification des droits en écriture
            Try
                ' Opening with ReadWrite access and no writes checks the permission without
                ' changing the file. FileShare.ReadWrite lets the test coexist with other readers
                ' and writers.
                Using stream = File.Open(mdfPath, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite)
                    sb.AppendLine("Test accès direct écriture NTFS : [OK - Autorisé]")
                End Using
            Catch ex As UnauthorizedAccessException
                sb.AppendLine("Test accès direct écriture NTFS : [ÉCHEC CRITIQUE - Accès refusé par Windows]")
                sb.AppendLine("Détail exception : " & ex.Message)
            Catch ex As IO.IOException
                sb.AppendLine("Test accès direct écriture NTFS : [AVERTISSEMENT - Fichier verrouillé : " & ex.Message & "]")
            Catch ex As Exception
                sb.AppendLine("Test accès direct écriture NTFS : [ERREUR : " & ex.Message & "]")
            End Try

        Else
            sb.AppendLine("Fichier présent : NON (Le fichier 'G5.mdf' est introuvable à cet emplacement !)")
        End If
        ' The log file is expected in the same folder as the MDF. Only its presence is reported;
        ' it is not tested for access.
        Dim ldfPath As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(mdfPath), "G5_log.ldf")
        sb.AppendLine("Fichier journal G5_log.ldf : " & If(File.Exists(ldfPath), "PRÉSENT", "ABSENT"))
        sb.AppendLine()

        sb.AppendLine("--------------------------------------------------------------------------------")
        sb.AppendLine("2. DÉTECTION DES MOTEURS SQL")
        sb.AppendLine("--------------------------------------------------------------------------------")
        ' The same executable path is used both for the existence check and as the program run by
        ' the console commands in section 3.
        Dim localDbExe As String = TrouverSqlLocalDbExe()
        Dim hasLocalDb As Boolean = EstSqlLocalDbInstalle()
        Dim hasExpress As Boolean = EstSqlServerExpressInstalle()
        sb.AppendLine("SQL Server LocalDB installé : " & If(hasLocalDb, "OUI", "NON"))
        sb.AppendLine("Chemin SqlLocalDB.exe : " & localDbExe & If(File.Exists(localDbExe), " [Fichier trouvé]", " [Non trouvé dans le chemin]"))
        sb.AppendLine("SQL Server Express (SQLEXPRESS) installé : " & If(hasExpress, "OUI", "NON"))
        sb.AppendLine("Processus 'sqlservr.exe' actif en mémoire : " & If(EstProcessusSqlEnCours(), "OUI", "NON"))
        sb.AppendLine()

        sb.AppendLine("--------------------------------------------------------------------------------")
        sb.AppendLine("3. INFORMATIONS INSTANCE LOCALDB (Ligne de commande)")
        sb.AppendLine("--------------------------------------------------------------------------------")
        ' Each console command is bounded at 5000 ms. Its captured text is pasted into the report
        ' as returned.
        Dim versionOut As String = ExecuterCommandeConsole(localDbExe, "v", 5000)
        sb.AppendLine("Version : " & versionOut)
        Dim infoAllOut As String = ExecuterCommandeConsole(localDbExe, "info", 5000)
        sb.AppendLine("Instances existantes : " & infoAllOut)
        Dim infoDefaultOut As String = ExecuterCommandeConsole(localDbExe, "info MSSQLLocalDB", 5000)
        sb.AppendLine("Détails de l'instance 'MSSQLLocalDB' :" & vbCrLf & infoDefaultOut)
        ' Issuing a start command while producing the report can change the instance state. The
        ' later connection tests may therefore see a running instance even though the attempts
        ' above failed.
        Dim startOut As String = ExecuterCommandeConsole(localDbExe, "start MSSQLLocalDB", 5000)
        sb.AppendLine("Résultat 'sqllocaldb start MSSQLLocalDB' : " & startOut)
        sb.AppendLine()

        sb.AppendLine("--------------------------------------------------------------------------------")
        sb.AppendLine("4. RÉSULTATS DES TESTS DE CONNEXION")
        sb.AppendLine("--------------------------------------------------------------------------------")

        ' Test A : Connexion simple à (LocalDB)\MSSQLLocalDB sans fichier .mdf
        sb.AppendLine("[TEST A] Moteur (LocalDB)\MSSQLLocalDB (sans fichier) :")
        Try
            ' Tests A and C connect without attaching the file. This separates "engine not
            ' answering" from "engine answers but cannot attach the MDF".
            Using c As New SqlConnection("Data Source=(LocalDB)\MSSQLLocalDB;Integrated Security=True;Connect Timeout=5;")
                c.Open()
                sb.AppendLine("  -> SUCCÈS : Le moteur LocalDB répond.")
            End Using
        Catch ex As SqlException
            sb.AppendLine("  -> ÉCHEC SQL [Code " & ex.Number & "] : " & ex.Message)
        Catch ex As Exception
            sb.AppendLine("  -> ÉCHEC : " & ex.Message)
        End Try
        sb.AppendLine()

        ' Test B : Connexion avec attachement du MDF sur l'instance LocalDB par défaut
        sb.AppendLine("[TEST B] Attachement G5.mdf sur (LocalDB)\MSSQLLocalDB :")
        ' Only Test B's exception is kept for the synthesis. Failures in tests C, D and E appear
        ' in the report text but do not influence the chosen cause.
        Dim lastConnEx As Exception = Nothing
        Try
            Using c As New SqlConnection(localdbSrc)
                c.Open()
                sb.AppendLine("  -> SUCCÈS : Base attachée et connectée !")
            End Using
        Catch ex As SqlException
            lastConnEx = ex
            sb.AppendLine("  -> ÉCHEC SQL [Code " & ex.Number & "] : " & ex.Message)
        Catch ex As Exception
            lastConnEx = ex
            sb.AppendLine("  -> ÉCHEC : " & ex.Message)
        End Try
        sb.AppendLine()

        ' Test C : Connexion simple à .\SQLEXPRESS sans fichier .mdf
        sb.AppendLine("[TEST C] Moteur .\SQLEXPRESS (sans fichier) :")
        Try
            Using c As New SqlConnection("Data Source=.\SQLEXPRESS;Integrated Security=True;Connect Timeout=4;")
                c.Open()
                sb.AppendLine("  -> SUCCÈS : Le service SQLEXPRESS répond.")
            End Using
        Catch ex As SqlException
            sb.AppendLine("  -> ÉCHEC SQL [Code " & ex.Number & "] : " & ex.Message)
        Catch ex As Exception
            sb.AppendLine("  -> ÉCHEC : " & ex.Message)
        End Try
        sb.AppendLine()

        ' Test D : Connexion avec attachement du MDF sur .\SQLEXPRESS
        sb.AppendLine("[TEST D] Attachement G5.mdf sur .\SQLEXPRESS :")
        Try
            Using c As New SqlConnection(sqlExpressSrc)
                c.Open()
                sb.AppendLine("  -> SUCCÈS : Base attachée sur SQLEXPRESS !")
            End Using
        Catch ex As SqlException
            sb.AppendLine("  -> ÉCHEC SQL [Code " & ex.Number & "] : " & ex.Message)
        Catch ex As Exception
            sb.AppendLine("  -> ÉCHEC : " & ex.Message)
        End Try
        sb.AppendLine()

        ' Test E : Connexion avec attachement du MDF sur l'instance LocalDB FENNEDEX
        sb.AppendLine("[TEST E] Attachement G5.mdf sur (LocalDB)\FENNEDEX :")
        Try
            Using c As New SqlConnection(localdbNamedSrc)
                c.Open()
                sb.AppendLine("  -> SUCCÈS : Base attachée sur l'instance dédiée (LocalDB)\FENNEDEX !")
            End Using
        Catch ex As SqlException
            sb.AppendLine("  -> ÉCHEC SQL [Code " & ex.Number & "] : " & ex.Message)
        Catch ex As Exception
            sb.AppendLine("  -> ÉCHEC : " & ex.Message)
        End Try
        sb.AppendLine()

        sb.AppendLine("--------------------------------------------------------------------------------")
        sb.AppendLine("5. VÉRIFICATION DU SECTEUR DISQUE (Incompatibilité Windows 11)")
        sb.AppendLine("--------------------------------------------------------------------------------")
        Try
            ' GetPathRoot of a path such as C:\Data\G5.mdf gives "C:\". The trailing backslash is
            ' trimmed to "C:", which is the drive form passed to fsutil.
            Dim drive As String = Path.GetPathRoot(mdfPath).TrimEnd("\"c)
            Dim fsutilOut As String = ExecuterCommandeConsole("cmd.exe", "/c fsutil fsinfo sectorinfo " & drive, 5000)
            sb.AppendLine(fsutilOut)
            ' The check is a plain text search for 8192, 16384 or 32768 anywhere in the fsutil
            ' output. One match is enough to add the warning.
            If fsutilOut.IndexOf("8192", StringComparison.OrdinalIgnoreCase) >= 0 OrElse fsutilOut.IndexOf("16384", StringComparison.OrdinalIgnoreCase) >= 0 OrElse fsutilOut.IndexOf("32768", StringComparison.OrdinalIgnoreCase) >= 0 Then
                ' U+FE0F is the Unicode variation selector that asks for the warning sign to be
                ' drawn in emoji style.
                sb.AppendLine("⚠" & ChrW(&HFE0F) & " ATTENTION : Le secteur physique du disque est supérieur à 4096 octets.")
                sb.AppendLine("C'est le bug connu de Windows 11 avec les SSD NVMe qui bloque SQL Server LocalDB.")
            End If
        Catch ex As Exception
            sb.AppendLine("(fsutil indisponible : " & ex.Message & ")")
        End Try
        sb.AppendLine()

        sb.AppendLine("================================================================================")
        sb.AppendLine("                   SYNTHÈSE DE LA CAUSE ET SOLUTION                            ")
        sb.AppendLine("================================================================================")

        ' Analyse et conseils
        Dim sqlEx As SqlException = TryCast(lastConnEx, SqlException)
        ' The branches are tested in order and only the first match is written. For example, with
        ' no engine installed, the "no engine" cause is reported even if Test B's message mentions
        ' a version. The version branch accepts either the message text or error number 948.
        If Not hasLocalDb AndAlso Not hasExpress Then
            sb.AppendLine("CAUSE : Aucun moteur SQL Server n'est installé.")
            sb.AppendLine("SOLUTION : Exécutez SqlLocalDB.msi ou installez Microsoft SQL Server Express.")
        ElseIf lastConnEx IsNot Nothing AndAlso (lastConnEx.Message.Contains("cannot be opened because it is version") OrElse (sqlEx IsNot Nothing AndAlso sqlEx.Number = 948)) Then
            sb.AppendLine("CAUSE : Incompatibilité de version de G5.mdf. L'ancien fichier G5.mdf (SQL 2025) est resté sur ce PC.")
            sb.AppendLine("SOLUTION : Supprimez le dossier 'C:\Program Files\FENNEDEX Free\DATA' puis relancez le nouvel installateur.")
        ElseIf lastConnEx IsNot Nothing AndAlso (lastConnEx.Message.Contains("Accès refusé") OrElse lastConnEx.Message.Contains("Operating system error 5") OrElse (sqlEx IsNot Nothing AndAlso sqlEx.Number = 5120)) Then
            sb.AppendLine("CAUSE : Windows bloque l'accès en écriture au fichier G5.mdf (Erreur 5 : Accès refusé).")
            sb.AppendLine("SOLUTION : Clic droit sur l'icône FENNEDEX Free -> 'Exécuter en tant qu'administrateur'.")
        ElseIf infoDefaultOut.Contains("does not exist") OrElse infoDefaultOut.Contains("n'existe pas") Then
            sb.AppendLine("CAUSE : L'instance MSSQLLocalDB n'a pas été créée pour cette session.")
            sb.AppendLine("SOLUTION : Ouvrez cmd et tapez : sqllocaldb create MSSQLLocalDB && sqllocaldb start MSSQLLocalDB.")
        ElseIf infoDefaultOut.Contains("Stopped") Then
            sb.AppendLine("CAUSE : L'instance LocalDB est arrêtée et refuse de démarrer.")
            sb.AppendLine("SOLUTION : Si vous êtes sous Windows 11 avec SSD NVMe, installez Microsoft SQL Server Express 2022.")
        Else
            sb.AppendLine("Examinez le détail des tests ci-dessus pour identifier l'origine exacte.")
        End If

        Dim report As String = sb.ToString()
        ' The caller receives the full report text through diagnosticMessage on failure, in
        ' addition to the files and the dialog below.
        diagnosticMessage = report

        ' Sauvegarde du rapport sur le bureau utilisateur
        Dim reportPath As String = ""
        Try
            ' reportPath is assigned before the write. If only the write fails, it keeps pointing
            ' at the desktop path. The application-folder path replaces it only when this
            ' assignment itself did not complete.
            reportPath = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), "Diagnostic_FENNEDEX.txt")
            System.IO.File.WriteAllText(reportPath, report, System.Text.Encoding.UTF8)
        Catch
        End Try

        ' Sauvegarde du rapport dans le dossier de l'application
        Try
            ' A second copy is written next to the executable, independently of the desktop write.
            ' Either write may fail without affecting the other.
            Dim appPath As String = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "Diagnostic_FENNEDEX.txt")
            System.IO.File.WriteAllText(appPath, report, System.Text.Encoding.UTF8)
            If String.IsNullOrWhiteSpace(reportPath) Then
                reportPath = appPath
            End If
        Catch
        End Try

        ' Afficher le formulaire permettant de voir et copier le rapport
        Try
            ' The dialog is modal, so the function returns only after the user closes it. Any
            ' exception while creating or showing it falls back to a plain message box with the
            ' same report.
            Using frm As New FrmDiagnosticRapport(report, reportPath)
                frm.ShowDialog()
            End Using
        Catch ex As Exception
            ' Se rabattre sur une boîte de dialogue simple si l'UI plante
            MessageBox.Show(report, "Erreur de connexion base de données - FENNEDEX FREE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' False is returned only after the report has been built, saved and shown.
        Return False
    End Function

    ''' <summary>
    ''' An explicit srvCible overrides ServerName. Local targets return True without any network
    ''' call. Otherwise the function connects the share and IPC$ through the API, then repeats both
    ''' through net.exe. True means only that no exception escaped, because the return codes after
    ''' the first call, and net.exe's exit status, are not examined.
    ''' </summary>
    Public Function ConnecterServeurSMB(Optional srvCible As String = Nothing) As Boolean
        Try
            Dim targetSrv As String
            If Not String.IsNullOrWhiteSpace(srvCible) Then
                targetSrv = srvCible.Trim()
            Else
                targetSrv = Convert.ToString(ServerName).Trim()
            End If

            ' An empty or whitespace target after trimming returns False before any network
            ' activity.
            If String.IsNullOrWhiteSpace(targetSrv) Then Return False

            ' Ne pas tenter de connexion SMB si le serveur est la machine locale
            If targetSrv.Equals("localhost", StringComparison.OrdinalIgnoreCase) OrElse
               targetSrv = "127.0.0.1" OrElse
               targetSrv = "." OrElse
               targetSrv.Equals(Environment.MachineName, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If

            ' A blank or whitespace user falls back to a fixed default, a blank password is sent
            ' empty, and configured values are trimmed.
            Dim user = If(String.IsNullOrWhiteSpace(ServerUser), "gdent", ServerUser.Trim())
            Dim pwd = If(String.IsNullOrWhiteSpace(ServerPwd), "", ServerPwd.Trim())

            Dim nr As New NETRESOURCE
            nr.dwType = 1
            ' The share path is built as two backslashes, the trimmed server name, then the share
            ' name. For example, server SRV01 gives a path starting with \\SRV01\.
            nr.lpRemoteName = "\\" & targetSrv & "\Fennedex"
            Dim res As Integer = WNetAddConnection2(nr, pwd, user, 0)

            ' On result 1219, both the server-level and share-level connections are
            ' force-cancelled and the share connection is attempted once more. The result of that
            ' retry is not checked.
            If res = 1219 Then
                ' Déconnexion forcée des sessions existantes vers le serveur
                WNetCancelConnection2("\\" & targetSrv, 0, True)
                WNetCancelConnection2("\\" & targetSrv & "\Fennedex", 0, True)
                WNetAddConnection2(nr, pwd, user, 0)
            End If

            ' Authentification au partage caché IPC$
            Dim nrIpc As New NETRESOURCE
            nrIpc.dwType = 1
            nrIpc.lpRemoteName = "\\" & targetSrv & "\IPC$"
            ' The IPC$ connection reuses the same credentials, and its result is ignored.
            WNetAddConnection2(nrIpc, pwd, user, 0)

            Try
                ' Double quotes are stripped from each value so that it stays inside its own
                ' quoted argument on the net.exe command line.
                Dim safeSrv As String = targetSrv.Replace("""", "")
                Dim safePwd As String = pwd.Replace("""", "")
                Dim safeUser As String = user.Replace("""", "")

                ' 1. Session IPC$ via NET USE
                Dim psi As New ProcessStartInfo("net.exe", String.Format("use ""\\{0}\IPC$"" ""{1}"" /user:""{0}\{2}"" /persistent:no", safeSrv, safePwd, safeUser))
                psi.CreateNoWindow = True
                psi.UseShellExecute = False
                psi.WindowStyle = ProcessWindowStyle.Hidden
                Using pr As Process = Process.Start(psi)
                    ' The wait is capped at 1.5 seconds. A net.exe still running after that is not
                    ' stopped; disposing the Process only releases the handle.
                    pr.WaitForExit(1500)
                End Using

                ' 2. Connexion au partage Fennedex via NET USE
                Dim psi2 As New ProcessStartInfo("net.exe", String.Format("use ""\\{0}\Fennedex"" ""{1}"" /user:""{2}"" /persistent:no", safeSrv, safePwd, safeUser))
                psi2.CreateNoWindow = True
                psi2.UseShellExecute = False
                psi2.WindowStyle = ProcessWindowStyle.Hidden
                Using pr2 As Process = Process.Start(psi2)
                    pr2.WaitForExit(1500)
                End Using
            Catch
            End Try

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function LoadPublicVarAsync() As Threading.Tasks.Task
        ' The background loader runs on the thread pool. Any exception it throws is carried by the
        ' returned Task and surfaces only when the caller awaits or inspects it.
        Return Threading.Tasks.Task.Run(Sub() LoadPublicVarBackground())

    End Function
End Module
