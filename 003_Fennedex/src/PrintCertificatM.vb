Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Net.Http
Imports System.Windows.Forms


''' <summary>
''' PrintPage can only reach the certificate data through these module fields. They therefore have
''' to be set before PD.Print, and they keep their values between calls.
''' </summary>
Public Module PrintCertificatM
    Private WithEvents PD As New PrintDocument

    Private PatientName As String = ""
    Private PatientAge As String = ""
    Private PatientSexe As String = ""
    Private DateConsultation As String = ""
    Private Username As String = ""

    ''' <summary>
    ''' The age and date strings are printed exactly as passed, with no formatting.
    ''' </summary>
    Public Sub ImprimerCertificatMedical(
    ByVal pPatientName As String,
    ByVal pAge As String,
    ByVal pSexe As String,
    ByVal pDateConsultation As String,
    ByVal pUsername As String)

        ' 1. Initialisation des variables
        PatientName = pPatientName
        PatientAge = pAge
        PatientSexe = pSexe
        DateConsultation = pDateConsultation
        Username = pUsername

        ' 2. Configuration de l'imprimante A5
        ' Mono's setter throws for a name it doesn't know; IsValid below then says so.
        Try : PD.PrinterSettings.PrinterName = PublicVar.A5Printer : Catch : End Try

        ' 3. Validation de l'imprimante sélectionnée
        If Not PD.PrinterSettings.IsValid Then
            MessageBox.Show(
            "L'imprimante A5 n'est pas disponible :" & vbCrLf & vbCrLf & PublicVar.A5Printer,
            "Impression",
            MessageBoxButtons.OK,
            MessageBoxIcon.Exclamation)
            ' Returning here avoids calling Print on a printer name that does not match any
            ' installed printer.
            Return
        End If

        ' 4. Configuration de la page pour du format A5 Portrait
        PD.DefaultPageSettings.Landscape = False
        ' 583 x 827 hundredths of an inch with 40 margins gives MarginBounds of 503 x 747.
        PD.DefaultPageSettings.PaperSize = New PaperSize("A5", 583, 827) ' Format A5 en 1/100 pouce
        PD.DefaultPageSettings.Margins = New Margins(40, 40, 40, 40) ' Marges moyennes en 1/100 pouce

        ' Ecriture directe sans affichage de PrintPreview
        Try
            ' This prints with no preview. PD_PrintPage runs inside this call, so errors raised
            ' while drawing also land in this Catch.
            PD.Print()
        Catch ex As Exception
            MessageBox.Show(
            "Erreur lors de l'impression :" & vbCrLf & vbCrLf & ex.Message,
            "Erreur impression",
            MessageBoxButtons.OK,
            MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' The header text and logo come from PublicVar. The logo is only drawn here, never loaded or
    ''' disposed. Only the left, top, width and right of Zone are read, never its height.
    ''' </summary>
    Private Function DessinerEntete(ByVal G As Graphics, ByVal Zone As Rectangle) As Integer
        ' --- Marges internes ---
        Dim Marge As Integer = 10
        Dim LogoH As Single = PublicVar.LogoH      ' hauteur max du logo
        Dim LogoW As Single = PublicVar.LogoW       ' largeur max du logo

        Dim x As Single = Zone.Left + Marge
        Dim y As Single = Zone.Top + Marge
        Dim W As Single = Zone.Width - (Marge * 2)

        ' --- Polices ---
        Using fontEntete As New Font("Arial", 13, FontStyle.Bold)
            Using fontDetail As New Font("Arial", 8.5F, FontStyle.Regular)

                ' --- Calcul de la largeur réservée pour le logo ---
                Dim Wtexte As Single = W - (LogoW) - 20
                ' The floor of 100 keeps a usable text box when LogoW is close to the zone width.
                ' For example, W 483 and LogoW 400 give 63, which is raised to 100.
                If Wtexte < 100 Then Wtexte = 100

                ' --- Nom du médecin ---
                G.DrawString(PublicVar.InfosDr, fontEntete, Brushes.Black, New RectangleF(x, y, Wtexte, 30))
                y += 30

                ' --- Détails (rue, CP, ville, téléphone) ---
                G.DrawString(PublicVar.InfosSuite, fontDetail, Brushes.Black, New RectangleF(x, y, Wtexte, LogoH - 25))

                ' --- Logo à droite ---
                If PublicVar.Logo IsNot Nothing Then
                    Dim xLogo As Single = Zone.Right - Marge - LogoW
                    Dim yLogo As Single = Zone.Top + Marge
                    G.DrawImage(CType(PublicVar.Logo, Image), New RectangleF(xLogo, yLogo, LogoW, LogoH))
                End If

                ' --- Ligne de séparation ---
                Dim yLigne As Single = Zone.Top + Marge + LogoH + 10
                Using penSep As New Pen(Color.Black, 0.8F)
                    G.DrawLine(penSep, Zone.Left + Marge, yLigne, Zone.Right - Marge, yLigne)
                End Using

                ' --- Retourner la position Y de départ du corps ---
                Return CInt(yLigne + 15)
            End Using
        End Using
    End Function

    Private Sub PD_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PD.PrintPage
        Dim gr As Graphics = e.Graphics

        ' On utilise les marges de la page pour mieux contrôler l'espace
        Dim x As Single = e.MarginBounds.Left
        Dim y As Single = e.MarginBounds.Top
        Dim w As Single = e.MarginBounds.Width

        ' Définition de la zone pour l'en-tête
        Dim zoneEntete As New Rectangle(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, 180)

        ' Appel de la fonction d'en-tête
        y = DessinerEntete(gr, zoneEntete)

        ' Polices
        Using fontTitre As New Font("Arial", 16, FontStyle.Bold),
               fontTexte As New Font("Arial", 12, FontStyle.Regular),
               fontTextechargé As New Font("Arial", 12, FontStyle.Bold)
            ' 1. Titre du document
            Dim titre = "CERTIFICAT MÉDICAL"
            Dim titreSize = gr.MeasureString(titre, fontTitre)
            gr.DrawString(titre, fontTitre, Brushes.Black, e.MarginBounds.Left + (w - titreSize.Width) / 2, y)
            y += 60

            ' 2. Texte de certification
            gr.DrawString("Je soussigné(e), Docteur " & Username & " , chirurgien-dentiste, certifie " & vbCrLf & "avoir examiné le " & DateConsultation & ", en consultation à mon cabinet dentaire ", fontTexte, Brushes.Black, x, y)
            y += 40

            ' 3. Texte descriptif du patient
            Dim monTexte As String = ""
            ' Only an exact "F" selects the feminine wording. Empty, lowercase or any other value
            ' gets the masculine text.
            If PatientSexe = "F" Then
                monTexte = "La patiente " & PatientName & " âgée de " & PatientAge & "."
            Else
                monTexte = "Le patient " & PatientName & " âgé de " & PatientAge & "."
            End If
            gr.DrawString(monTexte, fontTexte, Brushes.Black, x, y)
            y += 80

            ' 4. Phrase finale
            Dim phraseFinal = "Le présent certificat est délivré à l'intéressé(e) pour servir et valoir ce que de droit."
            Dim rectPhrase As New RectangleF(x, y, w, 80)
            gr.DrawString(phraseFinal, fontTexte, Brushes.Black, rectPhrase)
            y += 100

            ' 5. Date d’établissement
            gr.DrawString("Fait le " & Date.Now.ToString("dd/MM/yyyy"), fontTexte, Brushes.Black, x, y)
            y += 65

            ' 6. Signature à droite
            Dim strSignature = "Signature et cachet"
            Dim sizeSignature = gr.MeasureString(strSignature, fontTextechargé)
            gr.DrawString(strSignature, fontTextechargé, Brushes.Black, e.MarginBounds.Right - sizeSignature.Width, y)
            y += 25


            ' Ajouter le nom de l'utilisateur connecté
            If Not String.IsNullOrWhiteSpace(Username) Then
                Dim sizeNom = gr.MeasureString(Username, fontTexte)
                gr.DrawString(Username, fontTexte, Brushes.Black, e.MarginBounds.Right - sizeNom.Width, y)
            End If


        End Using
        e.HasMorePages = False
    End Sub
End Module
