' Backs up the G5 SQL Server database to a G5.bak file and keeps one dated copy per day in a dated
' share. ExecuteBackupAsync tries up to three routes in turn: a backup written to the server's
' Fennedex share and copied to the target, a backup written straight to the target, and a backup
' into the instance's default backup folder that is then copied to the target. After the first
' route that leaves a visible file, it calls ExecuteBackupDatedAsync. That method copies an
' existing G5.bak before it runs a fresh backup. Two module flags allow only one backup at a time
' and show the missing-backup warning at most once.
Imports System.Data.SqlClient
Imports System.IO

Module DB
    ''' <summary>
    ''' Set on entry and cleared in Finally, so a call made while a backup is still being awaited
    ''' returns False at once.
    ''' </summary>
    Private BackupEnCours As Boolean = False
    ''' <summary>
    ''' Set after the first check whether or not the file exists, so the check and its warning
    ''' happen at most once per run.
    ''' </summary>
    Private SauvegardeAvertie As Boolean = False

    ' ===================================================================================
    ' == VÉRIFICATION DE LA SAUVEGARDE (Corrigée pour un chemin dynamique)
    ' ===================================================================================
    Public Sub VerifierSauvegardeAuto(Optional owner As IWin32Window = Nothing)
        If SauvegardeAvertie Then Return

        Try
            ' CORRECTION : Le chemin est maintenant construit dynamiquement
            Dim bakPath As String = Path.Combine(Application.StartupPath, "G5.bak")
            ' Only the presence of G5.bak is tested, not its age or size.
            If Not File.Exists(bakPath) Then
                SauvegardeAvertie = True
                Dim msg As String = "ATTENTION , la sauvegarde automatique ne se fait pas dans votre PC , veuillez contacter votre Administrateur"
                If owner IsNot Nothing Then
                    MessageBox.Show(owner, msg, "Avertissement", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    MessageBox.Show(msg, "Avertissement", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                SauvegardeAvertie = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ' ===================================================================================
    ' == SAUVEGARDE MANUELLE (Corrigée pour un chemin dynamique)
    ' ===================================================================================
    Public Async Function ExecuteBackupAsync(Optional targetBakPath As String = Nothing) As Task(Of Boolean)
        ' A rejected concurrent call returns the same False as a failed backup.
        If BackupEnCours Then Return False

        BackupEnCours = True
        Try
            ' CORRECTION : Le chemin est maintenant construit dynamiquement
            If String.IsNullOrWhiteSpace(targetBakPath) Then
                ' A blank target falls back to the same startup-folder G5.bak that
                ' VerifierSauvegardeAuto looks for.
                targetBakPath = Path.Combine(Application.StartupPath, "G5.bak")
            End If

            Dim dir As String = Path.GetDirectoryName(targetBakPath)
            ' GetDirectoryName returns an empty string for a bare file name, so in that case no
            ' folder is created.
            If Not String.IsNullOrEmpty(dir) AndAlso Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)

            Dim serverIsLocal As Boolean = False

            Dim serverName As String = If(Not String.IsNullOrWhiteSpace(PublicVar.ServerName), PublicVar.ServerName.ToString().Trim(), "")
            If String.IsNullOrWhiteSpace(serverName) OrElse
               serverName.Equals("localhost", StringComparison.OrdinalIgnoreCase) OrElse
               serverName = "127.0.0.1" OrElse
               serverName = "." OrElse
               serverName.Equals(Environment.MachineName, StringComparison.OrdinalIgnoreCase) Then
                serverIsLocal = True
            End If

            If Not serverIsLocal AndAlso Not String.IsNullOrWhiteSpace(serverName) Then
                Try
                    ' A failed share connection is ignored, and the server-side backup is
                    ' attempted anyway.
                    PublicVar.ConnecterServeurSMB(serverName)
                Catch
                End Try

                ' BACKUP DATABASE runs in the SQL Server process, so the server itself writes to
                ' this UNC path. The client later reads the file through the same path.
                Dim distantBackupPath As String = "\\" & serverName & "\Fennedex\G5.bak"
                Dim remoteBackupOk As Boolean = False

                Try
                    Dim sql2 As String = "
                        BACKUP DATABASE G5
                        TO DISK = @path
                        WITH INIT, STATS = 10;"

                    Using conn As New SqlConnection(PublicVar.DataSRC)
                        Await conn.OpenAsync()
                        Using cmd2 As New SqlCommand(sql2, conn)
                            cmd2.Parameters.AddWithValue("@path", distantBackupPath)
                            ' Zero disables the command timeout, so a long backup of a large
                            ' database is not cut off.
                            cmd2.CommandTimeout = 0
                            Await cmd2.ExecuteNonQueryAsync()
                            remoteBackupOk = True
                        End Using
                    End Using
                Catch
                End Try

                Try
                    ' Both conditions must hold: the command must complete and the file must be
                    ' visible from this client. Otherwise control falls through to the direct
                    ' backup.
                    If remoteBackupOk AndAlso File.Exists(distantBackupPath) Then
                        ' The target is overwritten. The dated copy's outcome is ignored, and the
                        ' method still returns True.
                        File.Copy(distantBackupPath, targetBakPath, True)
                        If File.Exists(targetBakPath) Then
                            Try
                                Await ExecuteBackupDatedAsync()
                            Catch
                            End Try
                            Return True
                        End If
                    End If
                Catch
                End Try
            End If

            Dim fallbackError As String = ""

            Try
                Dim sql1 As String = "
                    BACKUP DATABASE G5
                    TO DISK = @path
                    WITH INIT, STATS = 10;"

                Using conn2 As New SqlConnection(PublicVar.DataSRC)
                    Await conn2.OpenAsync()
                    Using cmd1 As New SqlCommand(sql1, conn2)
                        ' The server interprets this path on its own side, so the backup can
                        ' succeed while the file is invisible to the client. In that case the code
                        ' falls through to the third route.
                        cmd1.Parameters.AddWithValue("@path", targetBakPath)
                        cmd1.CommandTimeout = 0
                        Await cmd1.ExecuteNonQueryAsync()
                    End Using
                End Using

                ' A backup that runs but leaves no visible file raises nothing, so fallbackError
                ' stays empty.
                If File.Exists(targetBakPath) Then
                    Try
                        Await ExecuteBackupDatedAsync()
                    Catch
                    End Try
                    Return True
                End If
            Catch exFallback As Exception
                ' The message is kept so the final error box can report both failed attempts.
                fallbackError = exFallback.Message
            End Try

            Try
                Dim defaultBackupDir As String = ""
                Using conn3 As New SqlConnection(PublicVar.DataSRC)
                    Await conn3.OpenAsync()
                    ' Asks the instance for its default backup directory. NULL or blank falls back
                    ' to C:\Users\Public.
                    Using cmdPath As New SqlCommand("SELECT CAST(SERVERPROPERTY('InstanceDefaultBackupPath') AS NVARCHAR(512));", conn3)
                        Dim result As Object = Await cmdPath.ExecuteScalarAsync()
                        If result IsNot Nothing AndAlso Not IsDBNull(result) Then
                            defaultBackupDir = result.ToString().Trim()
                        End If
                    End Using

                    If String.IsNullOrWhiteSpace(defaultBackupDir) Then
                        defaultBackupDir = "C:\Users\Public"
                    End If

                    ' The TickCount suffix gives each call a distinct name, such as
                    ' G5_temp_123456789.bak. The client reads this server-side path through the
                    ' same string, so the copy only works when both see the same disk.
                    Dim tempBakPath As String = Path.Combine(defaultBackupDir, "G5_temp_" & Environment.TickCount.ToString() & ".bak")

                    Dim sql3 As String = "
                        BACKUP DATABASE G5
                        TO DISK = @path
                        WITH INIT, STATS = 10;"

                    ' The backup runs on conn3, the connection that fetched the directory.
                    Using cmd3 As New SqlCommand(sql3, conn3)
                        cmd3.Parameters.AddWithValue("@path", tempBakPath)
                        cmd3.CommandTimeout = 0
                        Await cmd3.ExecuteNonQueryAsync()
                    End Using

                    If File.Exists(tempBakPath) Then
                        File.Copy(tempBakPath, targetBakPath, True)
                        Try
                            ' A failed delete leaves the temporary file behind, but the method
                            ' still reports success.
                            File.Delete(tempBakPath)
                        Catch
                        End Try
                        Try
                            Await ExecuteBackupDatedAsync()
                        Catch
                        End Try
                        Return True
                    End If
                End Using
            Catch ex As Exception
                ' Failures are shown only for a local server. For a remote server the method
                ' returns False without a message.
                If serverIsLocal Then
                    MsgBox("Erreur de sauvegarde de la base : " & vbCrLf & fallbackError & vbCrLf & ex.Message, vbCritical, "Sauvegarde G5.bak")
                End If
            End Try

            ' Every attempt that produced a backup has already returned, so a G5.bak still present
            ' here is from an earlier run and is not reported as a success.
            Return False

        Catch exCancel As OperationCanceledException
            Return False
        Catch ex As Exception
            MsgBox("Erreur de sauvegarde : " & ex.Message, vbCritical, "Erreur")
            Return False
        Finally
            ' This runs on every exit, including the early Return True paths, so later calls are
            ' not blocked.
            BackupEnCours = False
        End Try
    End Function

    ' ===================================================================================
    ' == NOUVELLE FONCTION : SAUVEGARDE AUTOMATIQUE DATÉE UNE FOIS PAR JOUR
    ' ===================================================================================
    Public Async Function ExecuteBackupDatedAsync() As Task(Of Boolean)
        Try
            Dim serverName As String = If(Not String.IsNullOrWhiteSpace(PublicVar.ServerName), PublicVar.ServerName.ToString().Trim(), "")
            ' Local aliases are replaced with the machine name, so the dated root is always a UNC
            ' path.
            If String.IsNullOrWhiteSpace(serverName) OrElse
               serverName.Equals("localhost", StringComparison.OrdinalIgnoreCase) OrElse
               serverName = "127.0.0.1" OrElse
               serverName = "." Then
                serverName = Environment.MachineName
            End If

            Dim datedRoot As String = "\\" & serverName & "\DATAIWANSAVE"
            ' The day-month-year name means every call on the same day targets the same file.
            Dim datedFileName As String = DateTime.Now.ToString("dd-MM-yyyy") & ".bak"
            Dim datedPath As String = Path.Combine(datedRoot, datedFileName)

            ' If today's file already exists, the method reports success without doing any work.
            If File.Exists(datedPath) Then Return True

            Try
                PublicVar.ConnecterServeurSMB(serverName)

                ' A missing stored user falls back to a built-in account name. A missing password
                ' is sent empty.
                Dim smbUser As String = If(String.IsNullOrWhiteSpace(PublicVar.ServerUser), "gdent", PublicVar.ServerUser.Trim())
                Dim smbPwd As String = If(String.IsNullOrWhiteSpace(PublicVar.ServerPwd), "", PublicVar.ServerPwd.Trim())

                ' Mounts the dated share with the stored credentials for this session only; a blank
                ' password is sent empty. The exit code is not checked, and the wait is at most one second.
                Using mountProc As Process = Process.Start(New ProcessStartInfo With {
                    .FileName = "net.exe",
                    .Arguments = String.Format("use {0} {1} /user:{2} /persistent:no", QuoteArgument("\\" & serverName & "\DATAIWANSAVE"), QuoteArgument(smbPwd), QuoteArgument(smbUser)),
                    .CreateNoWindow = True,
                    .UseShellExecute = False,
                    .WindowStyle = ProcessWindowStyle.Hidden
                })
                    mountProc.WaitForExit(1000)
                End Using
            Catch
            End Try

            Try
                ' The attempt to create the share root is best-effort, and errors are ignored.
                If Not Directory.Exists(datedRoot) Then Directory.CreateDirectory(datedRoot)
            Catch
            End Try

            ' A local C:\DATAIWANSAVE is used only if it already exists, and only when the UNC
            ' root is unreachable. The file path is rebuilt for the new root.
            If Not Directory.Exists(datedRoot) AndAlso Directory.Exists("C:\DATAIWANSAVE") Then
                datedRoot = "C:\DATAIWANSAVE"
                datedPath = Path.Combine(datedRoot, datedFileName)
            End If

            ' Checked again because the root may have changed, so an existing local file for today
            ' also counts as done.
            If File.Exists(datedPath) Then Return True

            Dim localPath As String = Path.Combine(Application.StartupPath, "G5.bak")
            Dim remoteOriginalPath As String = "\\" & serverName & "\Fennedex\G5.bak"

            Dim datedCopied As Boolean = False

            If File.Exists(localPath) Then
                Try
                    ' Overwrite is False, so an existing dated file is never replaced. A collision
                    ' throws, and datedCopied stays False.
                    File.Copy(localPath, datedPath, False)
                    datedCopied = File.Exists(datedPath)
                Catch
                End Try
            End If

            ' The server's Fennedex G5.bak is tried next, but only if the local copy did not
            ' happen.
            If Not datedCopied AndAlso File.Exists(remoteOriginalPath) Then
                Try
                    File.Copy(remoteOriginalPath, datedPath, False)
                    datedCopied = File.Exists(datedPath)
                Catch
                End Try
            End If

            ' A fresh backup runs only when neither copy produced the file. The server writes it
            ' straight to the dated path.
            If Not datedCopied AndAlso Not File.Exists(datedPath) Then
                Try
                    Dim sql1 As String = "
                        BACKUP DATABASE G5
                        TO DISK = @path
                        WITH INIT, STATS = 10;"

                    Using conn As New SqlConnection(PublicVar.DataSRC)
                        Await conn.OpenAsync()
                        Using cmd As New SqlCommand(sql1, conn)
                            cmd.Parameters.AddWithValue("@path", datedPath)
                            cmd.CommandTimeout = 0
                            Await cmd.ExecuteNonQueryAsync()
                        End Using
                    End Using
                Catch
                End Try
            End If

            ' The result reflects whether the file exists, not which step produced it. All errors
            ' above are swallowed.
            Return File.Exists(datedPath)

        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function QuoteArgument(value As String) As String
        ' Wraps the value in double quotes and escapes inner quotes with a backslash, so ab"c
        ' becomes "ab\"c". Spaces in a path or password then stay within a single net.exe
        ' argument.
        Return """" & value.Replace("""", "\""") & """"
    End Function

End Module
