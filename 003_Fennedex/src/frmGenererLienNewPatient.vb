' A fixed-size dialog builds its controls in code and pre-fills the client code from
' PublicVar.IdClinic. Clicking generate encrypts that code with AES and appends the URL-safe
' base64 result to a fixed URL prefix. The copy button stays disabled until a generation succeeds,
' and it then puts the link on the clipboard.
Imports System.Security.Cryptography
Imports System.Text

Public Class frmGenererLienNewPatient

    ''' <summary>
    ''' The key is converted to UTF-8 and must come to exactly 32 bytes, which gives AES a 256-bit
    ''' key. Any other length throws before encryption starts.
    ''' </summary>
    Private Const SECRET_KEY As String = "YOUR_32_BYTE_SECRET_KEY_HERE_000"
    Private Const URL_BASE As String = "https://newpatient.example/newp/index.php?t="

    Public Sub New()
        InitialiserComposants()
    End Sub

    Private Sub InitialiserComposants()
        Text = "FENNEDEX Free - Nouveau patient"
        Width = 560
        Height = 220
        StartPosition = FormStartPosition.CenterScreen
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False

        lblCodeClient = New Label() With {
            .Text = "Code client :",
            .Left = 20,
            .Top = 20,
            .Width = 100
        }

        txtCodeClient = New TextBox() With {
            .Left = 130,
            .Top = 17,
            .Width = 150,
            .Text = CStr(PublicVar.IdClinic)
        }

        btnGenerer = New Button() With {
            .Text = "Générer le lien",
            .Left = 300,
            .Top = 15,
            .Width = 130,
            .Height = 28
        }

        lblLienResultat = New Label() With {
            .Text = "Lien généré :",
            .Left = 20,
            .Top = 65,
            .Width = 100
        }

        txtLienResultat = New TextBox() With {
            .Left = 20,
            .Top = 90,
            .Width = 500,
            .Height = 28,
            .ReadOnly = True,
            .Font = New Font("Consolas", 9)
        }

        btnCopier = New Button() With {
            .Text = "Copier le lien",
            .Left = 20,
            .Top = 130,
            .Width = 130,
            .Height = 28,
            .Enabled = False
        }

        Controls.AddRange(New Control() {
            lblCodeClient, txtCodeClient, btnGenerer,
            lblLienResultat, txtLienResultat, btnCopier
        })
    End Sub

    Private Sub btnGenerer_Click(sender As Object, e As EventArgs) Handles btnGenerer.Click
        ' Trimming makes whitespace-only input count as empty, so it is rejected.
        Dim codeClient As String = txtCodeClient.Text.Trim()

        If codeClient = "" Then
            MessageBox.Show("Merci de saisir un code client.", "Code manquant", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        Try
            Dim lien As String = GenererLienNewPatient(codeClient)
            txtLienResultat.Text = lien
            btnCopier.Enabled = True
        Catch ex As Exception
            MessageBox.Show("Erreur lors de la génération : " & ex.Message, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCopier_Click(sender As Object, e As EventArgs) Handles btnCopier.Click
        ' Guarded so that an empty box never reaches the clipboard call.
        If txtLienResultat.Text <> "" Then
            Clipboard.SetText(txtLienResultat.Text)
            MessageBox.Show("Lien copié dans le presse-papiers.", "Copié", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Function GenererLienNewPatient(codeClient As String) As String
        Dim keyBytes As Byte() = Encoding.UTF8.GetBytes(SECRET_KEY)
        If keyBytes.Length <> 32 Then
            Throw New InvalidOperationException("SECRET_KEY doit faire exactement 32 octets (actuellement " & keyBytes.Length & ").")
        End If

        Using aesAlgo As Aes = Aes.Create()
            aesAlgo.Key = keyBytes
            aesAlgo.Mode = CipherMode.CBC
            aesAlgo.Padding = PaddingMode.PKCS7
            ' A new random IV is made on every call, so the same code yields a different link each
            ' time. The IV is prepended so it travels with the ciphertext.
            aesAlgo.GenerateIV()

            Using encryptor As ICryptoTransform = aesAlgo.CreateEncryptor()
                Dim inputBytes As Byte() = Encoding.UTF8.GetBytes(codeClient)
                ' PKCS7 pads the input up to whole 16-byte blocks. For example, a 5-byte code
                ' becomes 16 cipher bytes, giving 32 bytes with the IV, which encodes to 43
                ' characters once the "=" is trimmed.
                Dim cipherBytes As Byte() = encryptor.TransformFinalBlock(inputBytes, 0, inputBytes.Length)

                Dim final As Byte() = aesAlgo.IV.Concat(cipherBytes).ToArray()
                Return URL_BASE & ToBase64Url(final)
            End Using
        End Using
    End Function

    Private Function ToBase64Url(data As Byte()) As String
        ' The "+" and "/" characters are swapped and the padding is dropped, so the token can sit
        ' in a query string without escaping.
        Return Convert.ToBase64String(data) _
            .Replace("+", "-") _
            .Replace("/", "_") _
            .TrimEnd("="c)
    End Function

End Class
