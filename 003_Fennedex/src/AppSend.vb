Imports System.IO
Imports System.Net

Module AppSend
    ''' <summary>
    ''' Text goes in the URL, and a file is pasted with simulated Ctrl+V. Only digits and '+' are
    ''' kept, so "06 12-34" becomes "061234". Other extensions fall back to text only. A null num
    ''' throws before the Try and is not caught.
    ''' </summary>
    Public Sub WhatsAppSend(num As String, msg As String, Optional localfile As String = Nothing)
        ' Nettoyage numéro
        Dim cleanNumber As String = New String(num.Where(Function(c) Char.IsDigit(c) OrElse c = "+").ToArray())

        Dim isImage As Boolean = False
        Dim isDoc As Boolean = False
        Dim ext As String = ""

        If Not String.IsNullOrEmpty(localfile) Then
            ext = IO.Path.GetExtension(localfile).ToLower()
            ' Vérifie extension fichier
            isImage = ext = ".jpg" OrElse ext = ".jpeg" OrElse ext = ".png" OrElse ext = ".gif" OrElse ext = ".bmp"
            isDoc = ext = ".pdf" OrElse ext = ".doc" OrElse ext = ".docx" OrElse ext = ".xls" OrElse ext = ".xlsx" OrElse ext = ".txt" OrElse ext = ".ppt" OrElse ext = ".pptx" OrElse ext = ".zip" OrElse ext = ".rar"
        End If

        Try
            ' msg is not sent with an image. The Using releases the file lock that FromFile holds
            ' until disposal.
            If isImage Then
                'IMAGE  utise automation
                Using img As Image = Image.FromFile(localfile)
                    Clipboard.SetImage(img)
                End Using

                Process.Start($"https://web.whatsapp.com/send?phone={cleanNumber}")
                ' Blocks this thread for 4 s while the browser loads. SendKeys then pastes into
                ' whatever window is active.
                System.Threading.Thread.Sleep(4000)
                SendKeys.Send("^v")

            ElseIf isDoc Then
                ' DOCUMENT + TEXTE  utilise automation
                Clipboard.Clear()

                ' Met le fichier dans le presse-papier
                Dim data As New DataObject()
                data.SetData(DataFormats.FileDrop, New String() {localfile})
                ' True keeps the file list on the clipboard after this application exits.
                Clipboard.SetDataObject(data, True)

                ' Ouvre WhatsApp avec le message uniquement
                Dim encodedMsg As String = Uri.EscapeDataString(msg)
                Process.Start($"https://web.whatsapp.com/send?phone={cleanNumber}&text={encodedMsg}")
                System.Threading.Thread.Sleep(4000)
                SendKeys.Send("^v") ' Colle le fichier

            Else
                ' TEXTE SEUL
                Dim encodedMsg As String = Uri.EscapeDataString(msg)
                ' Mono on Linux hands no URL to the desktop opener that way, so xdg-open is called there.
                If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", $"""https://web.whatsapp.com/send?phone={cleanNumber}&text={encodedMsg}""") Else Process.Start($"https://web.whatsapp.com/send?phone={cleanNumber}&text={encodedMsg}")
            End If

        Catch ex As Exception
            MessageBox.Show($"Erreur envoi WhatsApp: {ex.Message}", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the public URL, or "" when IdClinic is empty or any step fails. Names are
    ''' timestamped to the second and carry a unique suffix, so uploads in the same second do not
    ''' share a name.
    ''' </summary>
    Public Function SendFileToServer(ByVal file As String) As String
        Dim serverUrl As String = ""
        Try
            ' Check if CodeClinic is set
            If String.IsNullOrEmpty(PublicVar.IdClinic) Then
                MsgBox("CodeClinic is not set!")
                Return ""
            End If

            Dim filePath As String = file
            Dim fileName As String = "Document_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & "_" & Guid.NewGuid().ToString("N") & Path.GetExtension(filePath)

            ' Create FTP request
            Dim request As FtpWebRequest = CType(WebRequest.Create("ftp://files.example/Upload/FENNEDEX/" & PublicVar.IdClinic & "/docs/" & fileName), FtpWebRequest)
            request.Credentials = New NetworkCredential("FTP_USER", "FTP_PASSWORD")
            request.Method = WebRequestMethods.Ftp.UploadFile
            request.UseBinary = True
            request.UsePassive = True
            request.KeepAlive = False

            ' Read file into byte array
            Dim fileData() As Byte = System.IO.File.ReadAllBytes(filePath)
            request.ContentLength = fileData.Length

            ' Upload file
            Using stream As Stream = request.GetRequestStream()
                stream.Write(fileData, 0, fileData.Length)
            End Using

            ' Get response to confirm upload
            Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
                ' Construct the URL you want to save in the database
                serverUrl = "https://m.files.example/FENNEDEX/" & PublicVar.IdClinic & "/docs/" & fileName
                ' Built locally from IdClinic and fileName, not read from the server reply.
                Return serverUrl
            End Using

        Catch ex As Exception
            MsgBox("Erreur FTP : " & ex.Message)
            serverUrl = ""
        End Try

        Return serverUrl
    End Function
    Public Function RunADB(adbPath As String, arguments As String) As String
        Dim process As New Process()
        process.StartInfo.FileName = adbPath
        process.StartInfo.Arguments = arguments
        process.StartInfo.RedirectStandardOutput = True
        process.StartInfo.UseShellExecute = False
        process.StartInfo.CreateNoWindow = True

        process.Start()
        ' Output is read to the end before WaitForExit so a full pipe cannot stall the child.
        ' Standard error is not captured, and start errors propagate.
        Dim output As String = process.StandardOutput.ReadToEnd()
        process.WaitForExit()
        Return output
    End Function
End Module
