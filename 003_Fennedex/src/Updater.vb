Imports System.Net
Imports System.IO

Module Updater
    ''' <summary>
    ''' The path is built when the module is first used, from PublicVar.ServerName, so the server
    ''' name must be set before any call into Updater. It is a share path ending in a backslash.
    ''' </summary>
    Private localFolder As String = "\\" & PublicVar.ServerName & "\fennedex\Update\"
    Private Const remoteFolderUrl As String = "https://updates.example/LogUpload/APP/FENNEDEX/"
    ''' <summary>
    ''' Files are checked and downloaded in this order.
    ''' </summary>
    Private ReadOnly fileNames As String() = {"Fennedex.exe", "Updater.exe", "Infos.json"}

    ''' <summary>
    ''' One WebClient and currentFileName are shared, so only one download runs at a time. The
    ''' completion handler learns which file finished from currentFileName.
    ''' </summary>
    Private WithEvents client As New WebClient()
    Private downloadQueue As New Queue(Of String)()
    Private currentFileName As String = ""

    ''' <summary>
    ''' A HEAD request reads each remote file's Last-Modified header, which is compared to the local
    ''' last write time; missing or older local files are queued. The method returns once the first
    ''' download starts, and the rest of the chain runs from the completion handler.
    ''' </summary>
    Public Sub CheckForUpdate()
        Try
            If Not Directory.Exists(localFolder) Then
                Directory.CreateDirectory(localFolder)
            End If

            downloadQueue.Clear()

            For Each fileName In fileNames
                Dim remoteUrl = remoteFolderUrl & fileName
                Dim localFile = Path.Combine(localFolder, fileName)

                Dim remoteLastModified As DateTime
                Try
                    Dim request = WebRequest.Create(remoteUrl)
                    request.Method = "HEAD"
                    Using response = request.GetResponse()
                        remoteLastModified = DateTime.Parse(response.Headers("Last-Modified"))
                    End Using
                Catch ex As Exception
                    ' A file whose header can't be reached or parsed is skipped, not queued, and
                    ' the other files are still checked.
                    Console.WriteLine("Impossible de vérifier " & fileName & " : " & ex.Message)
                    Continue For
                End Try

                If Not File.Exists(localFile) Then
                    Console.WriteLine(fileName & " absent → ajouté au téléchargement.")
                    downloadQueue.Enqueue(fileName)
                Else
                    ' A downloaded file is moved from its .tmp copy and keeps the write time of
                    ' the download, which is what this comparison sees on the next check.
                    Dim localLastModified = File.GetLastWriteTime(localFile)
                    If remoteLastModified > localLastModified Then
                        Console.WriteLine(fileName & " modifié sur le serveur → ajouté au téléchargement.")
                        downloadQueue.Enqueue(fileName)
                    End If
                End If
            Next

            If downloadQueue.Count = 0 Then
                Console.WriteLine("Déjà à jour.")
            Else
                DownloadNextFile()
            End If

        Catch ex As Exception
            Console.WriteLine("Erreur de vérification : " & ex.Message)
        End Try
    End Sub

    Private Sub DownloadNextFile()
        If downloadQueue.Count = 0 Then
            Console.WriteLine("Mise à jour terminée avec succès (tous les fichiers).")
            Return
        End If

        currentFileName = downloadQueue.Dequeue()
        Dim remoteUrl = remoteFolderUrl & currentFileName
        ' Downloading under a .tmp name leaves the current file untouched until the transfer
        ' succeeds.
        Dim tempFile = Path.Combine(localFolder, currentFileName & ".tmp")

        Try
            ' A leftover .tmp from an earlier run is removed before downloading again.
            If File.Exists(tempFile) Then File.Delete(tempFile)
            Console.WriteLine("Téléchargement de " & currentFileName & "...")
            client.DownloadFileAsync(New Uri(remoteUrl), tempFile)
        Catch ex As Exception
            Console.WriteLine("Erreur de téléchargement (" & currentFileName & ") : " & ex.Message)
            ' If a download can't even start, the next file is tried at once. With at most three
            ' files, the recursion stays shallow.
            DownloadNextFile() ' Continue avec le suivant en cas d'erreur
        End Try
    End Sub

    Private Sub client_DownloadProgressChanged(sender As Object, e As DownloadProgressChangedEventArgs) Handles client.DownloadProgressChanged
        Console.WriteLine($"{currentFileName} : {e.ProgressPercentage}%")
    End Sub

    Private Sub client_DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles client.DownloadFileCompleted
        ' The paths are rebuilt from currentFileName, which still names this download because the
        ' next one only starts at the end of this handler.
        Dim tempFile = Path.Combine(localFolder, currentFileName & ".tmp")
        Dim finalFile = Path.Combine(localFolder, currentFileName)

        Try
            If e.Cancelled Then
                Console.WriteLine("Téléchargement annulé : " & currentFileName)
                If File.Exists(tempFile) Then File.Delete(tempFile)
            ElseIf e.Error IsNot Nothing Then
                Console.WriteLine("Erreur : " & currentFileName & " - " & e.Error.Message)
                If File.Exists(tempFile) Then File.Delete(tempFile)
            Else
                ' Renommer proprement
                If File.Exists(finalFile) Then File.Delete(finalFile)
                ' File.Move fails when the target exists, which is why the old copy was deleted
                ' just before.
                File.Move(tempFile, finalFile)
                Console.WriteLine(currentFileName & " mis à jour.")
            End If
        Catch ex As Exception
            ' After a cancel, an error or a failed rename, the handler still goes on to the next
            ' queued file.
            Console.WriteLine("Erreur post-téléchargement (" & currentFileName & ") : " & ex.Message)
        End Try

        ' Télécharger le fichier suivant s'il y en a
        DownloadNextFile()
    End Sub
End Module
