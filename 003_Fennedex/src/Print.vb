' Draws a letterhead onto a print page and opens clicked image thumbnails in the shell's default
' viewer. DessinerEnteteA5 places a name line and a detail block on the left, an optional logo
' from logo.png beside the executable on the right, and a rule underneath. It then returns the Y
' where body content may start. The logo height is set in inches and converted to the graphics'
' page units, so the header's size does not depend on device resolution.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO
Imports ClosedXML.Excel
Imports C1.Win.C1FlexGrid
Imports Fennedex.PrintCaisseReport
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports C1.Win.C1FlexGrid.Classic
Imports System.Net.Http
Imports System.Windows.Forms

Public Module Print
    Private NP As String
    Private Const DEFAULT_IMAGE_WIDTH As Integer = 100
    Private Const DEFAULT_IMAGE_HEIGHT As Integer = 100
    Private Const DEFAULT_MARGIN As Integer = 10
    Private Const START_X As Integer = 10
    Private Const START_Y As Integer = 10
    Private ReadOnly allowedExtensions As String() = {".jpg", ".jpeg", ".png", ".bmp", ".gif"}
    Private currentFolderPathP As String = String.Empty
    Private currentFolderPathR As String = String.Empty
    ''' <summary>
    ''' The returned Y depends on LogoH, not on the amount of text drawn. Long detail text is
    ''' wrapped and clipped to its rectangle, and does not push the body down.
    ''' </summary>
    Public Function DessinerEnteteA5(ByVal g As Graphics, ByVal zone As Rectangle, ByVal NomMedecinOuClinique As String, ByVal DetailCabinet As String, Optional ByVal AfficherLogo As Boolean = True) As Integer
        ' --- Configuration Adaptée pour A5 ---
        Dim ptsLogo() As PointF = {New PointF(0, 0), New PointF(0, 1.574803149606299F * g.DpiY)}
        ' Maps a device-pixel distance into page units. At 600 dpi with PageUnit Display, 1.5748 ×
        ' 600 ≈ 945 pixels becomes about 157.5. Only the difference of the two points is used, so
        ' any origin offset cancels.
        g.TransformPoints(CoordinateSpace.Page, CoordinateSpace.Device, ptsLogo)
        Dim LogoH As Single = ptsLogo(1).Y - ptsLogo(0).Y ' Hauteur max du logo en unités de page (ratio gardé par .NET)
        Dim Marge As Single = 10      ' Marge interne de la zone d'en-tête

        Dim x As Single = zone.Left + Marge
        Dim y As Single = zone.Top + Marge

        ' Largeur disponible pour le texte
        Dim W As Single = zone.Width - Marge * 2

        ' --- Polices d'écriture ---
        Dim fontEntete As New Font("Arial", 14, FontStyle.Bold)
        Dim fontDetail As New Font("Arial", 8.5F, FontStyle.Regular)

        ' --- Chargement du logo ---
        Dim logo As Image = Nothing
        If AfficherLogo Then
            Dim logoChemin As String = Path.Combine(Application.StartupPath, "logo.png")
            If File.Exists(logoChemin) Then
                Try
                    ' If the logo cannot be read, the header is drawn without it and the page
                    ' still prints.
                    logo = Image.FromFile(logoChemin)
                Catch
                    logo = Nothing
                End Try
            End If
        End If

        ' --- Calcul de la largeur du texte et de l'espace laissé pour le logo ---
        Dim logoSpace As Single = 0F
        If logo IsNot Nothing Then
            ' Largeur logo = Hauteur max * Ratio d'aspect du logo
            logoSpace = LogoH * (CSng(logo.Width) / CSng(logo.Height))
        End If

        Dim Wtexte As Single = W - logoSpace - 20
        If logo Is Nothing Then Wtexte = W

        ' --- Nom du médecin ---
        g.DrawString(NomMedecinOuClinique, fontEntete, Brushes.Black, New RectangleF(x, y, Wtexte, 35))
        ' The name gets a fixed 35-unit box. The detail box below it is LogoH − 30 tall, so both
        ' end roughly level with the logo's bottom.
        y += 35

        ' --- Détails du médecin ---
        g.DrawString(DetailCabinet, fontDetail, Brushes.Black, New RectangleF(x, y, Wtexte, LogoH - 30))

        ' --- Image du logo en haut à droite ---
        If logo IsNot Nothing Then
            Dim xLogo As Single = zone.Right - Marge - logoSpace
            Dim yLogo As Single = zone.Top + Marge
            Dim rect As New RectangleF(xLogo, yLogo, logoSpace, LogoH)
            g.DrawImage(logo, rect)
        End If

        ' --- Ligne de séparation ---
        Dim yLigne As Single = zone.Top + Marge + LogoH + 10
        ' The rule sits 10 units below the logo area even when no logo was drawn.
        Using penSep As New Pen(Color.Black, 0.8F)
            g.DrawLine(penSep, zone.Left + Marge, yLigne, zone.Right - Marge, yLigne)
        End Using

        ' Image.FromFile keeps the file locked until the image is disposed. The logo is loaded on
        ' each call and released here.
        If logo IsNot Nothing Then logo.Dispose()
        fontEntete.Dispose()
        fontDetail.Dispose()

        ' --- Retourner la position Y de fin de l’en-tête ---
        Return CInt(yLigne + 15)
    End Function


    ''' <summary>
    ''' Tag must hold a file path. A missing file is ignored, and a launch failure is reported in a
    ''' message box.
    ''' </summary>
    Private Sub PictureBoxP_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim clickedBox = TryCast(sender, PictureBox)
        If clickedBox IsNot Nothing AndAlso clickedBox.Tag IsNot Nothing Then
            Dim imagePath As String = clickedBox.Tag.ToString()
            If System.IO.File.Exists(imagePath) Then
                Try
                    ' Open the image in the default viewer
                    Process.Start(New ProcessStartInfo(imagePath) With {
                    .UseShellExecute = True,
                    .Verb = "Open"
                })
                Catch ex As Exception
                    MessageBox.Show($"Impossible d'ouvrir l'image ! : {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same logic as PictureBoxP_Click.
    ''' </summary>
    Private Sub PictureBoxR_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim clickedBox = TryCast(sender, PictureBox)
        If clickedBox IsNot Nothing AndAlso clickedBox.Tag IsNot Nothing Then
            Dim imagePath As String = clickedBox.Tag.ToString()
            If System.IO.File.Exists(imagePath) Then
                Try
                    ' Open the image in the default viewer
                    Process.Start(New ProcessStartInfo(imagePath) With {
                    .UseShellExecute = True,
                    .Verb = "Open"
                })
                Catch ex As Exception
                    MessageBox.Show($"Impossible d'ouvrir l'image ! : {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If
    End Sub
End Module
