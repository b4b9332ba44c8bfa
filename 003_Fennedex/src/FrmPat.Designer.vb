<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmPat
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.FlexPat = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.StatConn = New System.Windows.Forms.Label()
        Me.PnlAct = New System.Windows.Forms.Panel()
        Me.PnlInfo = New System.Windows.Forms.Panel()
        Me.PnlTools = New System.Windows.Forms.FlowLayoutPanel()
        Me.PnlHead = New DevComponents.DotNetBar.PanelEx()
        Me.LblPat = New System.Windows.Forms.Label()
        Me.LblInfos = New System.Windows.Forms.Label()
        Me.CmdAddAct = New System.Windows.Forms.Button()
        Me.CmdFind = New System.Windows.Forms.Button()
        Me.CmdNew = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.CmdRDV = New System.Windows.Forms.Button()
        Me.CmdCaisse = New System.Windows.Forms.Button()
        Me.CmdHisto = New System.Windows.Forms.Button()
        Me.CmdCone = New System.Windows.Forms.Button()
        Me.CmdIA = New System.Windows.Forms.Button()
        Me.CmdAI = New System.Windows.Forms.Button()
        Me.CmdCertif = New System.Windows.Forms.Button()
        Me.CmdLien = New System.Windows.Forms.Button()
        Me.LblActDate = New System.Windows.Forms.Label()
        Me.DTAct = New System.Windows.Forms.DateTimePicker()
        Me.LblActType = New System.Windows.Forms.Label()
        Me.TxtActType = New System.Windows.Forms.ComboBox()
        Me.LblActSoin = New System.Windows.Forms.Label()
        Me.TxtActSoin = New System.Windows.Forms.ComboBox()
        Me.LblActMed = New System.Windows.Forms.Label()
        Me.TxtActMed = New System.Windows.Forms.ComboBox()
        Me.LblActTarif = New System.Windows.Forms.Label()
        Me.LblActCout = New System.Windows.Forms.Label()
        Me.LblActVers = New System.Windows.Forms.Label()
        Me.TxtActVers = New System.Windows.Forms.TextBox()
        Me.LblSolde = New System.Windows.Forms.Label()
        Me.LblPassage = New System.Windows.Forms.Label()
        Me.LblNextRDV = New System.Windows.Forms.Label()
        CType(Me.FlexPat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlHead.SuspendLayout()
        Me.PnlTools.SuspendLayout()
        Me.PnlInfo.SuspendLayout()
        Me.PnlAct.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlexPat
        '
        Me.FlexPat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexPat.FixedCols = 0
        Me.FlexPat.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.FlexPat.Name = "FlexPat"
        Me.FlexPat.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        '
        'StatConn
        '
        Me.StatConn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatConn.Font = New System.Drawing.Font("Segoe UI", 8.5!)
        Me.StatConn.Name = "StatConn"
        Me.StatConn.Size = New System.Drawing.Size(1200, 22)
        '
        'PnlHead
        '
        Me.PnlHead.CanvasColor = System.Drawing.SystemColors.Control
        Me.PnlHead.Controls.Add(Me.LblPat)
        Me.PnlHead.Controls.Add(Me.LblInfos)
        Me.PnlHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlHead.Name = "PnlHead"
        Me.PnlHead.Size = New System.Drawing.Size(1200, 76)
        Me.PnlHead.Style.BackColor1.Color = System.Drawing.Color.FromArgb(2, 132, 199)
        Me.PnlHead.Style.BackColor2.Color = System.Drawing.Color.FromArgb(2, 132, 199)
        Me.PnlHead.Style.ForeColor.Color = System.Drawing.Color.White
        '
        'LblPat
        '
        Me.LblPat.BackColor = System.Drawing.Color.Transparent
        Me.LblPat.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.LblPat.ForeColor = System.Drawing.Color.White
        Me.LblPat.Location = New System.Drawing.Point(15, 6)
        Me.LblPat.Name = "LblPat"
        Me.LblPat.Size = New System.Drawing.Size(1000, 34)
        '
        'LblInfos
        '
        Me.LblInfos.BackColor = System.Drawing.Color.Transparent
        Me.LblInfos.Font = New System.Drawing.Font("Segoe UI", 10.5!)
        Me.LblInfos.ForeColor = System.Drawing.Color.White
        Me.LblInfos.Location = New System.Drawing.Point(17, 44)
        Me.LblInfos.Name = "LblInfos"
        Me.LblInfos.Size = New System.Drawing.Size(1100, 24)
        '
        'PnlTools
        '
        Me.PnlTools.Controls.Add(Me.CmdFind)
        Me.PnlTools.Controls.Add(Me.CmdNew)
        Me.PnlTools.Controls.Add(Me.CmdEdit)
        Me.PnlTools.Controls.Add(Me.CmdRDV)
        Me.PnlTools.Controls.Add(Me.CmdCaisse)
        Me.PnlTools.Controls.Add(Me.CmdHisto)
        Me.PnlTools.Controls.Add(Me.CmdCone)
        Me.PnlTools.Controls.Add(Me.CmdIA)
        Me.PnlTools.Controls.Add(Me.CmdAI)
        Me.PnlTools.Controls.Add(Me.CmdCertif)
        Me.PnlTools.Controls.Add(Me.CmdLien)
        Me.PnlTools.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTools.Name = "PnlTools"
        Me.PnlTools.Padding = New System.Windows.Forms.Padding(10, 5, 0, 0)
        Me.PnlTools.Size = New System.Drawing.Size(1200, 46)
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(96, 34)
        Me.CmdFind.Text = "Rechercher"
        '
        'CmdNew
        '
        Me.CmdNew.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CmdNew.Name = "CmdNew"
        Me.CmdNew.Size = New System.Drawing.Size(96, 34)
        Me.CmdNew.Text = "Nouveau"
        '
        'CmdEdit
        '
        Me.CmdEdit.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(96, 34)
        Me.CmdEdit.Text = "Modifier"
        '
        'CmdRDV
        '
        Me.CmdRDV.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CmdRDV.Name = "CmdRDV"
        Me.CmdRDV.Size = New System.Drawing.Size(96, 34)
        Me.CmdRDV.Text = "Rendez-vous"
        '
        'CmdCaisse
        '
        Me.CmdCaisse.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CmdCaisse.Name = "CmdCaisse"
        Me.CmdCaisse.Size = New System.Drawing.Size(96, 34)
        Me.CmdCaisse.Text = "Caisse"
        '
        'CmdHisto
        '
        Me.CmdHisto.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CmdHisto.Name = "CmdHisto"
        Me.CmdHisto.Size = New System.Drawing.Size(96, 34)
        Me.CmdHisto.Text = "Historique"
        '
        'CmdCone
        '
        Me.CmdCone.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CmdCone.Name = "CmdCone"
        Me.CmdCone.Size = New System.Drawing.Size(96, 34)
        Me.CmdCone.Text = "Cone Beam"
        '
        'CmdIA
        '
        Me.CmdIA.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CmdIA.Name = "CmdIA"
        Me.CmdIA.Size = New System.Drawing.Size(96, 34)
        Me.CmdIA.Text = "Rapport IA"
        '
        'CmdAI
        '
        Me.CmdAI.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CmdAI.Name = "CmdAI"
        Me.CmdAI.Size = New System.Drawing.Size(96, 34)
        Me.CmdAI.Text = "Analyse IA"
        '
        'CmdCertif
        '
        Me.CmdCertif.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CmdCertif.Name = "CmdCertif"
        Me.CmdCertif.Size = New System.Drawing.Size(96, 34)
        Me.CmdCertif.Text = "Certificat"
        '
        'CmdLien
        '
        Me.CmdLien.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CmdLien.Name = "CmdLien"
        Me.CmdLien.Size = New System.Drawing.Size(96, 34)
        Me.CmdLien.Text = "Lien patient"
        '
        'PnlInfo
        '
        Me.PnlInfo.Controls.Add(Me.LblSolde)
        Me.PnlInfo.Controls.Add(Me.LblPassage)
        Me.PnlInfo.Controls.Add(Me.LblNextRDV)
        Me.PnlInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlInfo.Name = "PnlInfo"
        Me.PnlInfo.Size = New System.Drawing.Size(1200, 34)
        '
        'LblSolde
        '
        Me.LblSolde.Font = New System.Drawing.Font("Segoe UI", 10.5!, System.Drawing.FontStyle.Bold)
        Me.LblSolde.Location = New System.Drawing.Point(15, 6)
        Me.LblSolde.Name = "LblSolde"
        Me.LblSolde.Size = New System.Drawing.Size(220, 24)
        '
        'LblPassage
        '
        Me.LblPassage.Font = New System.Drawing.Font("Segoe UI", 10.5!, System.Drawing.FontStyle.Bold)
        Me.LblPassage.Location = New System.Drawing.Point(245, 6)
        Me.LblPassage.Name = "LblPassage"
        Me.LblPassage.Size = New System.Drawing.Size(180, 24)
        '
        'LblNextRDV
        '
        Me.LblNextRDV.Font = New System.Drawing.Font("Segoe UI", 10.5!, System.Drawing.FontStyle.Bold)
        Me.LblNextRDV.Location = New System.Drawing.Point(435, 6)
        Me.LblNextRDV.Name = "LblNextRDV"
        Me.LblNextRDV.Size = New System.Drawing.Size(600, 24)
        '
        'PnlAct
        '
        Me.PnlAct.Controls.Add(Me.LblActDate)
        Me.PnlAct.Controls.Add(Me.DTAct)
        Me.PnlAct.Controls.Add(Me.LblActType)
        Me.PnlAct.Controls.Add(Me.TxtActType)
        Me.PnlAct.Controls.Add(Me.LblActSoin)
        Me.PnlAct.Controls.Add(Me.TxtActSoin)
        Me.PnlAct.Controls.Add(Me.LblActMed)
        Me.PnlAct.Controls.Add(Me.TxtActMed)
        Me.PnlAct.Controls.Add(Me.LblActTarif)
        Me.PnlAct.Controls.Add(Me.LblActCout)
        Me.PnlAct.Controls.Add(Me.LblActVers)
        Me.PnlAct.Controls.Add(Me.TxtActVers)
        Me.PnlAct.Controls.Add(Me.CmdAddAct)
        Me.PnlAct.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlAct.Name = "PnlAct"
        Me.PnlAct.Size = New System.Drawing.Size(1200, 62)
        '
        'LblActDate
        '
        Me.LblActDate.Font = New System.Drawing.Font("Segoe UI", 8.5!)
        Me.LblActDate.Location = New System.Drawing.Point(15, 4)
        Me.LblActDate.Name = "LblActDate"
        Me.LblActDate.Size = New System.Drawing.Size(130, 18)
        Me.LblActDate.Text = "Date"
        '
        'DTAct
        '
        Me.DTAct.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DTAct.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.DTAct.Location = New System.Drawing.Point(15, 24)
        Me.DTAct.Name = "DTAct"
        Me.DTAct.Size = New System.Drawing.Size(130, 26)
        '
        'LblActType
        '
        Me.LblActType.Font = New System.Drawing.Font("Segoe UI", 8.5!)
        Me.LblActType.Location = New System.Drawing.Point(155, 4)
        Me.LblActType.Name = "LblActType"
        Me.LblActType.Size = New System.Drawing.Size(130, 18)
        Me.LblActType.Text = "Type"
        '
        'TxtActType
        '
        Me.TxtActType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtActType.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.TxtActType.Location = New System.Drawing.Point(155, 24)
        Me.TxtActType.Name = "TxtActType"
        Me.TxtActType.Size = New System.Drawing.Size(130, 26)
        '
        'LblActSoin
        '
        Me.LblActSoin.Font = New System.Drawing.Font("Segoe UI", 8.5!)
        Me.LblActSoin.Location = New System.Drawing.Point(295, 4)
        Me.LblActSoin.Name = "LblActSoin"
        Me.LblActSoin.Size = New System.Drawing.Size(260, 18)
        Me.LblActSoin.Text = "Soin"
        '
        'TxtActSoin
        '
        Me.TxtActSoin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtActSoin.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.TxtActSoin.Location = New System.Drawing.Point(295, 24)
        Me.TxtActSoin.Name = "TxtActSoin"
        Me.TxtActSoin.Size = New System.Drawing.Size(260, 26)
        '
        'LblActMed
        '
        Me.LblActMed.Font = New System.Drawing.Font("Segoe UI", 8.5!)
        Me.LblActMed.Location = New System.Drawing.Point(565, 4)
        Me.LblActMed.Name = "LblActMed"
        Me.LblActMed.Size = New System.Drawing.Size(180, 18)
        Me.LblActMed.Text = "Médecin"
        '
        'TxtActMed
        '
        Me.TxtActMed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtActMed.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.TxtActMed.Location = New System.Drawing.Point(565, 24)
        Me.TxtActMed.Name = "TxtActMed"
        Me.TxtActMed.Size = New System.Drawing.Size(180, 26)
        '
        'LblActTarif
        '
        Me.LblActTarif.Font = New System.Drawing.Font("Segoe UI", 8.5!)
        Me.LblActTarif.Location = New System.Drawing.Point(755, 4)
        Me.LblActTarif.Name = "LblActTarif"
        Me.LblActTarif.Size = New System.Drawing.Size(100, 18)
        Me.LblActTarif.Text = "Tarif"
        '
        'LblActCout
        '
        Me.LblActCout.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblActCout.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.LblActCout.Location = New System.Drawing.Point(755, 24)
        Me.LblActCout.Name = "LblActCout"
        Me.LblActCout.Size = New System.Drawing.Size(100, 26)
        '
        'LblActVers
        '
        Me.LblActVers.Font = New System.Drawing.Font("Segoe UI", 8.5!)
        Me.LblActVers.Location = New System.Drawing.Point(865, 4)
        Me.LblActVers.Name = "LblActVers"
        Me.LblActVers.Size = New System.Drawing.Size(100, 18)
        Me.LblActVers.Text = "Versement"
        '
        'TxtActVers
        '
        Me.TxtActVers.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.TxtActVers.Location = New System.Drawing.Point(865, 24)
        Me.TxtActVers.Name = "TxtActVers"
        Me.TxtActVers.Size = New System.Drawing.Size(100, 26)
        '
        'CmdAddAct
        '
        Me.CmdAddAct.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.CmdAddAct.Location = New System.Drawing.Point(980, 20)
        Me.CmdAddAct.Name = "CmdAddAct"
        Me.CmdAddAct.Size = New System.Drawing.Size(120, 34)
        Me.CmdAddAct.Text = "Enregistrer"
        '
        'FrmPat
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1200, 700)
        Me.Controls.Add(Me.FlexPat)
        Me.Controls.Add(Me.StatConn)
        Me.Controls.Add(Me.PnlAct)
        Me.Controls.Add(Me.PnlInfo)
        Me.Controls.Add(Me.PnlTools)
        Me.Controls.Add(Me.PnlHead)
        Me.Name = "FrmPat"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FENNEDEX Free - Dossier patient"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.FlexPat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlHead.ResumeLayout(False)
        Me.PnlTools.ResumeLayout(False)
        Me.PnlInfo.ResumeLayout(False)
        Me.PnlAct.ResumeLayout(False)
        Me.PnlAct.PerformLayout()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents FlexPat As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents StatConn As System.Windows.Forms.Label
    Friend WithEvents PnlAct As System.Windows.Forms.Panel
    Friend WithEvents PnlInfo As System.Windows.Forms.Panel
    Friend WithEvents PnlTools As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents PnlHead As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LblPat As System.Windows.Forms.Label
    Friend WithEvents LblInfos As System.Windows.Forms.Label
    Friend WithEvents CmdAddAct As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdNew As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdRDV As System.Windows.Forms.Button
    Friend WithEvents CmdCaisse As System.Windows.Forms.Button
    Friend WithEvents CmdHisto As System.Windows.Forms.Button
    Friend WithEvents CmdCone As System.Windows.Forms.Button
    Friend WithEvents CmdIA As System.Windows.Forms.Button
    Friend WithEvents CmdAI As System.Windows.Forms.Button
    Friend WithEvents CmdCertif As System.Windows.Forms.Button
    Friend WithEvents CmdLien As System.Windows.Forms.Button
    Friend WithEvents LblActDate As System.Windows.Forms.Label
    Friend WithEvents DTAct As System.Windows.Forms.DateTimePicker
    Friend WithEvents LblActType As System.Windows.Forms.Label
    Friend WithEvents TxtActType As System.Windows.Forms.ComboBox
    Friend WithEvents LblActSoin As System.Windows.Forms.Label
    Friend WithEvents TxtActSoin As System.Windows.Forms.ComboBox
    Friend WithEvents LblActMed As System.Windows.Forms.Label
    Friend WithEvents TxtActMed As System.Windows.Forms.ComboBox
    Friend WithEvents LblActTarif As System.Windows.Forms.Label
    Friend WithEvents LblActCout As System.Windows.Forms.Label
    Friend WithEvents LblActVers As System.Windows.Forms.Label
    Friend WithEvents TxtActVers As System.Windows.Forms.TextBox
    Friend WithEvents LblSolde As System.Windows.Forms.Label
    Friend WithEvents LblPassage As System.Windows.Forms.Label
    Friend WithEvents LblNextRDV As System.Windows.Forms.Label
End Class
