' Shows a diagnostic report string in a read-only window whose controls are all built in code when
' the form is constructed. The constructor stores the report text and its file path, and
' InitializeUI copies that text into the text box. The button handlers later read the same two
' fields. The copy button puts the stored text on the clipboard, the open button starts Notepad on
' the stored path when that file exists, and the close button closes the form. The module also
' declares a sequential-layout NETRESOURCE structure for native calls.
Imports System.Diagnostics
Imports System.IO
Imports System.Net.NetworkInformation

Partial Module PublicVar
    ''' <summary>
    ''' Fenêtre affichant le rapport diagnostic directement dans l'application.
    ''' Permet copie du contenu et ouverture du .txt dans le Bloc-notes.
    ''' </summary>
    Public Class FrmDiagnosticRapport
        Inherits Windows.Forms.Form

        Private txtRapport As Windows.Forms.TextBox
        Private btnCopier As Windows.Forms.Button
        Private btnOuvrir As Windows.Forms.Button
        Private btnFermer As Windows.Forms.Button
        Private lblTitre As Windows.Forms.Label

        ''' <summary>
        ''' The copy handler reads this field, not the text box, so it copies exactly the string
        ''' passed to the constructor.
        ''' </summary>
        Private rapportText As String
        Private cheminFichier As String

        ''' <summary>
        ''' Both fields must be set before InitializeUI runs, because InitializeUI puts rapportText
        ''' into the text box.
        ''' </summary>
        Public Sub New(rapport As String, fichierRapport As String)
            rapportText = rapport
            cheminFichier = fichierRapport
            InitializeUI()
        End Sub

        Private Sub InitializeUI()
            Me.Text = "Diagnostic de connexion Base de Données - FENNEDEX FREE"
            Me.Size = New Drawing.Size(780, 640)
            ' At 650 pixels wide the buttons still fit: copy spans 10 to 190, open spans 200 to
            ' 400, and close is docked to the right edge.
            Me.MinimumSize = New Drawing.Size(650, 480)
            Me.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
            Me.Icon = Drawing.SystemIcons.Error
            Me.Font = New Drawing.Font("Segoe UI", 9)

            ' Panel titre
            Dim pnlTitre As New Windows.Forms.Panel()
            pnlTitre.Dock = Windows.Forms.DockStyle.Top
            pnlTitre.Height = 70
            pnlTitre.BackColor = Drawing.Color.FromArgb(254, 242, 242)
            pnlTitre.Padding = New Windows.Forms.Padding(14)

            lblTitre = New Windows.Forms.Label()
            lblTitre.Text = "❌ RAPPORT D'ANALYSE DÉTAILLÉ DE LA CONNEXION BASE DE DONNÉES" & vbCrLf & "Ce rapport identifie précisément l'origine du blocage sur ce PC."
            lblTitre.Font = New Drawing.Font("Segoe UI", 10, Drawing.FontStyle.Bold)
            lblTitre.ForeColor = Drawing.Color.FromArgb(185, 28, 28)
            lblTitre.Dock = Windows.Forms.DockStyle.Fill
            pnlTitre.Controls.Add(lblTitre)

            ' Panel boutons (en bas)
            Dim pnlBoutons As New Windows.Forms.Panel()
            pnlBoutons.Dock = Windows.Forms.DockStyle.Bottom
            pnlBoutons.Height = 52
            pnlBoutons.BackColor = Drawing.Color.FromArgb(248, 250, 252)
            pnlBoutons.Padding = New Windows.Forms.Padding(10)

            btnCopier = New Windows.Forms.Button()
            btnCopier.Text = "📋 Copier tout le rapport"
            btnCopier.Width = 180
            btnCopier.Height = 32
            ' Docked left inside the 10-pixel padding, so it covers x = 10 to 190. The open button
            ' is placed by hand to sit just after it.
            btnCopier.Dock = Windows.Forms.DockStyle.Left
            btnCopier.BackColor = Drawing.Color.FromArgb(37, 99, 235)
            btnCopier.ForeColor = Drawing.Color.White
            btnCopier.FlatStyle = Windows.Forms.FlatStyle.Flat
            btnCopier.Cursor = Windows.Forms.Cursors.Hand
            AddHandler btnCopier.Click, AddressOf Event_Copier

            btnOuvrir = New Windows.Forms.Button()
            btnOuvrir.Text = "📁 Ouvrir le fichier bloc-notes"
            btnOuvrir.Width = 200
            btnOuvrir.Height = 32
            ' Left = 10 padding + 180 width + 10 gap = 200. If the copy button's width changes,
            ' this value must change too or the buttons will overlap.
            btnOuvrir.Left = 200
            btnOuvrir.Top = 10
            btnOuvrir.Cursor = Windows.Forms.Cursors.Hand
            AddHandler btnOuvrir.Click, AddressOf Event_Ouvrir

            btnFermer = New Windows.Forms.Button()
            btnFermer.Text = "Fermer"
            btnFermer.Width = 100
            btnFermer.Height = 32
            btnFermer.Dock = Windows.Forms.DockStyle.Right
            btnFermer.Cursor = Windows.Forms.Cursors.Hand
            AddHandler btnFermer.Click, AddressOf Event_Fermer

            pnlBoutons.Controls.Add(btnCopier)
            pnlBoutons.Controls.Add(btnOuvrir)
            pnlBoutons.Controls.Add(btnFermer)

            ' TextBox rapport (corps principal)
            txtRapport = New Windows.Forms.TextBox()
            txtRapport.Multiline = True
            txtRapport.ReadOnly = True
            txtRapport.ScrollBars = Windows.Forms.ScrollBars.Both
            ' With wrapping off and both scrollbars on, long report lines stay whole and line up
            ' in the fixed-width Consolas font.
            txtRapport.WordWrap = False
            txtRapport.Font = New Drawing.Font("Consolas", 9.5F)
            txtRapport.BackColor = Drawing.Color.FromArgb(255, 255, 255)
            txtRapport.ForeColor = Drawing.Color.FromArgb(15, 23, 42)
            txtRapport.Dock = Windows.Forms.DockStyle.Fill
            txtRapport.Text = rapportText

            ' WinForms docks the last-added control first. Adding the Fill text box first lets
            ' both panels claim their edges, and the text box then fills only the space left.
            Me.Controls.Add(txtRapport)
            Me.Controls.Add(pnlTitre)
            Me.Controls.Add(pnlBoutons)
        End Sub

        Private Sub Event_Copier()
            Try
                ' SetText throws on an empty or null string, and also when another process holds
                ' the clipboard. Either case ends in the message below.
                Clipboard.SetText(rapportText)
                ' The button keeps its new green text until the form closes; nothing sets it back.
                btnCopier.Text = "✅ Rapport copié !"
                btnCopier.BackColor = Drawing.Color.FromArgb(22, 163, 74)
            Catch ex As Exception
                MessageBox.Show("Erreur lors de la copie : " & ex.Message)
            End Try
        End Sub

        Private Sub Event_Ouvrir()
            Try
                ' File.Exists returns False for an empty or null path instead of throwing, so a
                ' missing path shows the "introuvable" message.
                If File.Exists(cheminFichier) Then
                    Diagnostics.Process.Start("notepad.exe", cheminFichier)
                Else
                    MessageBox.Show("Fichier introuvable : " & cheminFichier)
                End If
            Catch ex As Exception
                MessageBox.Show("Impossible d'ouvrir le fichier : " & ex.Message)
            End Try
        End Sub

        Private Sub Event_Fermer()
            Me.Close()
        End Sub
    End Class

    ''' <summary>
    ''' The field order and sequential layout must match the native Win32 NETRESOURCE, which is four
    ''' DWORDs followed by four string pointers. CharSet Auto marshals each LPTStr as a Unicode
    ''' pointer on current Windows.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, CharSet:=Runtime.InteropServices.CharSet.Auto)>
    Private Structure NETRESOURCE
        Public dwScope As UInteger
        Public dwType As UInteger
        Public dwDisplayType As UInteger
        Public dwUsage As UInteger
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPTStr)>
        Public lpLocalName As String
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPTStr)>
        Public lpRemoteName As String
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPTStr)>
        Public lpComment As String
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPTStr)>
        Public lpProvider As String
    End Structure

End Module
