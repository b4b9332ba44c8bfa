Imports PdfSharp.Fonts
Imports System.IO

''' <summary>
''' Provides the logic that loads the font data at run-time on a specific platform.
''' </summary>
Public Class WindowsFontResolver
    Implements IFontResolver

    ''' <summary>
    ''' Any family other than Arial, in any letter case, falls back to regular Arial and ignores
    ''' bold and italic.
    ''' </summary>
    Public Function ResolveTypeface(ByVal familyName As String, ByVal isBold As Boolean, ByVal isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
        Dim fontFileName As String = ""

        ' Vérifier quelle police vous avez demandée dans familyName (par exemple, "Arial", "Times New Roman", etc.)

        ' Si c'est Arial
        If familyName.ToLower() = "arial" Then
            ' Bold-italic must be tested before bold alone, or the bold-only branch would take it
            ' and the italic face would be lost.
            If isBold AndAlso isItalic = True Then
                fontFileName = "C:\Windows\Fonts\arialbi.ttf"
            ElseIf isBold Then
                fontFileName = "C:\Windows\Fonts\arialbd.ttf"
            ElseIf isItalic Then
                fontFileName = "C:\Windows\Fonts\ariali.ttf"
            Else
                fontFileName = "C:\Windows\Fonts\arial.ttf"
            End If
        Else
            ' Si la police n'est pas Arial, par exemple, revenez à une autre police ou gérez l'erreur
            fontFileName = "C:\Windows\Fonts\arial.ttf" ' Tu peux choisir une autre police ici si tu veux
        End If

        ' Vérifie si le fichier de la police existe, sinon, renvoie Nothing (erreur)
        If File.Exists(fontFileName) Then
            ' The file path serves as the face name, so PdfSharp passes this same path back to
            ' GetFont as fontName.
            Return New FontResolverInfo(fontFileName)
        Else
            ' A missing font file gives Nothing rather than an exception.
            Return Nothing
        End If
    End Function


    Public Function GetFont(ByVal fontName As String) As Byte() Implements IFontResolver.GetFont
        ' Vérifie si c'est bien un chemin valide avant de lire les données
        If File.Exists(fontName) Then
            Return File.ReadAllBytes(fontName)
        Else
            Return Nothing
        End If
    End Function


End Class
