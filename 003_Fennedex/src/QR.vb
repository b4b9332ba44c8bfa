Imports System.IO
Imports QRCoder

Module QR
    ''' <summary>
    ''' The arguments are untyped, so Nothing is joined as an empty string. Each call overwrites
    ''' qr.png in the startup folder, and any failure is passed on to the caller.
    ''' </summary>
    Sub QROrdo(N, Pat, User)
        'Génération du QR Code et sauvegarde dans un fichier image
        'utilisation : QROrdo(N, Pat, User)
        Dim VarPath As String = IO.Path.Combine(Application.StartupPath, "qr.png")
        ' Chemin où vous souhaitez sauvegarder le QR code
        Dim qrCodeContent As String = "N° " & N & vbNewLine & "Patient : " & Pat & vbNewLine & "User : " & User

        GenerateQR(VarPath, qrCodeContent)
    End Sub
    Private Sub GenerateQR(ByVal filePath As String, ByVal content As String)
        Dim qrGenerator As New QRCoder.QRCodeGenerator()
        ' Level Q lets the code still be read with about a quarter of it damaged.
        Dim qrCodeData As QRCoder.QRCodeData = qrGenerator.CreateQrCode(content, QRCoder.QRCodeGenerator.ECCLevel.Q)
        Dim qrCode As New QRCoder.QRCode(qrCodeData)
        ' This is 5 pixels per module: a 21-module code plus a 4-module quiet zone on each side
        ' gives 145 pixels square.
        Using qrCodeImage As Bitmap = qrCode.GetGraphic(5) 'Vous pouvez changer la taille du QR code ici
            qrCodeImage.Save(filePath, System.Drawing.Imaging.ImageFormat.Png)
        End Using
    End Sub
End Module
