Partial Class FrmCaisse
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCaisse))
        Me.PnlHeader = New System.Windows.Forms.Panel()
        Me.CMDCfg = New System.Windows.Forms.Button()
        Me.CmdJrl = New System.Windows.Forms.Button()
        Me.CmdBon = New System.Windows.Forms.Button()
        Me.CmdRef = New System.Windows.Forms.Button()
        Me.LblHeaderSub = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CmdPrv = New System.Windows.Forms.Button()
        Me.PnlFilterBar = New System.Windows.Forms.Panel()
        Me.PnlFilterCard = New System.Windows.Forms.Panel()
        Me.PnlViewButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.BtnViewCaisse = New System.Windows.Forms.Button()
        Me.BtnViewAgent = New System.Windows.Forms.Button()
        Me.BtnViewMed = New System.Windows.Forms.Button()
        Me.PanelEx2 = New System.Windows.Forms.Panel()
        Me.TxtCaisse3 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PanelEx12 = New System.Windows.Forms.Panel()
        Me.TxtCaisse2 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtCaisse1 = New DevComponents.Editors.DateTimeAdv.DateTimeInput()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.PnlMain = New System.Windows.Forms.Panel()
        Me.PnlGridContainer = New System.Windows.Forms.Panel()
        Me.FlexCaisse = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.PnlKpiArea = New System.Windows.Forms.Panel()
        Me.FL2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.PX3 = New System.Windows.Forms.Panel()
        Me.PassV = New System.Windows.Forms.PictureBox()
        Me.LblInfosTTL = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtCaisse4 = New System.Windows.Forms.Label()
        Me.PX4 = New System.Windows.Forms.Panel()
        Me.LblInfosSoin = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtCaisse5 = New System.Windows.Forms.Label()
        Me.PX5 = New System.Windows.Forms.Panel()
        Me.LblInfosAAnom = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtCaisse6 = New System.Windows.Forms.Label()
        Me.PnlBottom = New System.Windows.Forms.Panel()
        Me.BtnFermer = New System.Windows.Forms.Button()
        Me.LblHelp = New System.Windows.Forms.Label()
        Me.Prog1 = New System.Windows.Forms.ProgressBar()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.MenuCaisse = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuCaisseMod = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuModMed = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuModAgent = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuModeDate = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuModVers = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuModCout = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCaisseDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCaissePai = New System.Windows.Forms.ToolStripMenuItem()
        Me.PaiCIB = New System.Windows.Forms.ToolStripMenuItem()
        Me.PaiEspc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChéqueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BonDeVersementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCaisseCancelVers = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Infos1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BGSendHist = New System.ComponentModel.BackgroundWorker()
        Me.MenuJournal = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenujournalD = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenujournalR = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenujournalSend = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCFG = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuCFGPrinters = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpsTK = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCfgDATA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AffichageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuV1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuV2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuV3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.printWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.ImgList = New System.Windows.Forms.ImageList(Me.components)
        Me.Process1 = New System.Diagnostics.Process()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.FL1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.PX1 = New System.Windows.Forms.Panel()
        Me.PX2 = New System.Windows.Forms.Panel()
        Me.PnlHeader.SuspendLayout()
        Me.PnlFilterBar.SuspendLayout()
        Me.PnlFilterCard.SuspendLayout()
        Me.PnlViewButtons.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.PanelEx12.SuspendLayout()
        CType(Me.TxtCaisse1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlMain.SuspendLayout()
        Me.PnlGridContainer.SuspendLayout()
        CType(Me.FlexCaisse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlKpiArea.SuspendLayout()
        Me.FL2.SuspendLayout()
        Me.PX3.SuspendLayout()
        CType(Me.PassV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PX4.SuspendLayout()
        Me.PX5.SuspendLayout()
        Me.PnlBottom.SuspendLayout()
        Me.MenuCaisse.SuspendLayout()
        Me.MenuJournal.SuspendLayout()
        Me.MenuCFG.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlHeader
        '
        Me.PnlHeader.BackColor = System.Drawing.Color.White
        Me.PnlHeader.Controls.Add(Me.CMDCfg)
        Me.PnlHeader.Controls.Add(Me.CmdJrl)
        Me.PnlHeader.Controls.Add(Me.CmdBon)
        Me.PnlHeader.Controls.Add(Me.CmdRef)
        Me.PnlHeader.Controls.Add(Me.LblHeaderSub)
        Me.PnlHeader.Controls.Add(Me.Label7)
        Me.PnlHeader.Controls.Add(Me.CmdPrv)
        Me.PnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.PnlHeader.Name = "PnlHeader"
        Me.PnlHeader.Padding = New System.Windows.Forms.Padding(20, 12, 20, 12)
        Me.PnlHeader.Size = New System.Drawing.Size(1283, 72)
        Me.PnlHeader.TabIndex = 0
        '
        'CMDCfg
        '
        Me.CMDCfg.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMDCfg.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.CMDCfg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CMDCfg.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CMDCfg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CMDCfg.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CMDCfg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.CMDCfg.Location = New System.Drawing.Point(1158, 17)
        Me.CMDCfg.Name = "CMDCfg"
        Me.CMDCfg.Size = New System.Drawing.Size(105, 38)
        Me.CMDCfg.TabIndex = 6
        Me.CMDCfg.Text = "⚙️ Options ▾"
        Me.CMDCfg.UseVisualStyleBackColor = False
        '
        'CmdJrl
        '
        Me.CmdJrl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdJrl.BackColor = System.Drawing.Color.White
        Me.CmdJrl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdJrl.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CmdJrl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdJrl.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CmdJrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.CmdJrl.Location = New System.Drawing.Point(1048, 17)
        Me.CmdJrl.Name = "CmdJrl"
        Me.CmdJrl.Size = New System.Drawing.Size(104, 38)
        Me.CmdJrl.TabIndex = 5
        Me.CmdJrl.Text = "📑 Journal ▾"
        Me.CmdJrl.UseVisualStyleBackColor = False
        '
        'CmdBon
        '
        Me.CmdBon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdBon.BackColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.CmdBon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdBon.FlatAppearance.BorderSize = 0
        Me.CmdBon.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdBon.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CmdBon.ForeColor = System.Drawing.Color.White
        Me.CmdBon.Location = New System.Drawing.Point(903, 17)
        Me.CmdBon.Name = "CmdBon"
        Me.CmdBon.Size = New System.Drawing.Size(139, 38)
        Me.CmdBon.TabIndex = 4
        Me.CmdBon.Text = "🖨️ Bon versement"
        Me.CmdBon.UseVisualStyleBackColor = False
        '
        'CmdRef
        '
        Me.CmdRef.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdRef.BackColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.CmdRef.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdRef.FlatAppearance.BorderSize = 0
        Me.CmdRef.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdRef.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CmdRef.ForeColor = System.Drawing.Color.White
        Me.CmdRef.Location = New System.Drawing.Point(792, 17)
        Me.CmdRef.Name = "CmdRef"
        Me.CmdRef.Size = New System.Drawing.Size(105, 38)
        Me.CmdRef.TabIndex = 3
        Me.CmdRef.Text = "🔄 Actualiser"
        Me.CmdRef.UseVisualStyleBackColor = False
        '
        'LblHeaderSub
        '
        Me.LblHeaderSub.AutoSize = True
        Me.LblHeaderSub.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.LblHeaderSub.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.LblHeaderSub.Location = New System.Drawing.Point(120, 42)
        Me.LblHeaderSub.Name = "LblHeaderSub"
        Me.LblHeaderSub.Size = New System.Drawing.Size(400, 15)
        Me.LblHeaderSub.TabIndex = 2
        Me.LblHeaderSub.Text = "Journal des recettes, suivi des encaissements et gestion globale de la caisse"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 15.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(118, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(193, 28)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Caisse & Règlements"
        '
        'CmdPrv
        '
        Me.CmdPrv.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.CmdPrv.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdPrv.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CmdPrv.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdPrv.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.CmdPrv.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.CmdPrv.Location = New System.Drawing.Point(20, 16)
        Me.CmdPrv.Name = "CmdPrv"
        Me.CmdPrv.Size = New System.Drawing.Size(90, 38)
        Me.CmdPrv.TabIndex = 0
        Me.CmdPrv.Text = "‹ Retour"
        Me.CmdPrv.UseVisualStyleBackColor = False
        '
        'PnlFilterBar
        '
        Me.PnlFilterBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.PnlFilterBar.Controls.Add(Me.PnlFilterCard)
        Me.PnlFilterBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlFilterBar.Location = New System.Drawing.Point(0, 72)
        Me.PnlFilterBar.Name = "PnlFilterBar"
        Me.PnlFilterBar.Padding = New System.Windows.Forms.Padding(20, 8, 20, 8)
        Me.PnlFilterBar.Size = New System.Drawing.Size(1283, 64)
        Me.PnlFilterBar.TabIndex = 1
        '
        'PnlFilterCard
        '
        Me.PnlFilterCard.BackColor = System.Drawing.Color.White
        Me.PnlFilterCard.Controls.Add(Me.PnlViewButtons)
        Me.PnlFilterCard.Controls.Add(Me.PanelEx2)
        Me.PnlFilterCard.Controls.Add(Me.Label2)
        Me.PnlFilterCard.Controls.Add(Me.PanelEx12)
        Me.PnlFilterCard.Controls.Add(Me.Label3)
        Me.PnlFilterCard.Controls.Add(Me.TxtCaisse1)
        Me.PnlFilterCard.Controls.Add(Me.Label10)
        Me.PnlFilterCard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlFilterCard.Location = New System.Drawing.Point(20, 8)
        Me.PnlFilterCard.Name = "PnlFilterCard"
        Me.PnlFilterCard.Padding = New System.Windows.Forms.Padding(12, 6, 12, 6)
        Me.PnlFilterCard.Size = New System.Drawing.Size(1243, 48)
        Me.PnlFilterCard.TabIndex = 0
        '
        'PnlViewButtons
        '
        Me.PnlViewButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PnlViewButtons.BackColor = System.Drawing.Color.Transparent
        Me.PnlViewButtons.Controls.Add(Me.BtnViewCaisse)
        Me.PnlViewButtons.Controls.Add(Me.BtnViewAgent)
        Me.PnlViewButtons.Controls.Add(Me.BtnViewMed)
        Me.PnlViewButtons.Location = New System.Drawing.Point(885, 6)
        Me.PnlViewButtons.Name = "PnlViewButtons"
        Me.PnlViewButtons.Size = New System.Drawing.Size(346, 36)
        Me.PnlViewButtons.TabIndex = 6
        Me.PnlViewButtons.WrapContents = False
        '
        'BtnViewCaisse
        '
        Me.BtnViewCaisse.BackColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.BtnViewCaisse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnViewCaisse.FlatAppearance.BorderSize = 0
        Me.BtnViewCaisse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnViewCaisse.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.BtnViewCaisse.ForeColor = System.Drawing.Color.White
        Me.BtnViewCaisse.Location = New System.Drawing.Point(3, 1)
        Me.BtnViewCaisse.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.BtnViewCaisse.Name = "BtnViewCaisse"
        Me.BtnViewCaisse.Size = New System.Drawing.Size(85, 34)
        Me.BtnViewCaisse.TabIndex = 0
        Me.BtnViewCaisse.Text = "Caisse"
        Me.BtnViewCaisse.UseVisualStyleBackColor = False
        '
        'BtnViewAgent
        '
        Me.BtnViewAgent.BackColor = System.Drawing.Color.White
        Me.BtnViewAgent.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnViewAgent.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnViewAgent.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnViewAgent.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BtnViewAgent.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.BtnViewAgent.Location = New System.Drawing.Point(94, 1)
        Me.BtnViewAgent.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.BtnViewAgent.Name = "BtnViewAgent"
        Me.BtnViewAgent.Size = New System.Drawing.Size(110, 34)
        Me.BtnViewAgent.TabIndex = 1
        Me.BtnViewAgent.Text = "Par Agent"
        Me.BtnViewAgent.UseVisualStyleBackColor = False
        '
        'BtnViewMed
        '
        Me.BtnViewMed.BackColor = System.Drawing.Color.White
        Me.BtnViewMed.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnViewMed.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnViewMed.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnViewMed.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BtnViewMed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.BtnViewMed.Location = New System.Drawing.Point(210, 1)
        Me.BtnViewMed.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.BtnViewMed.Name = "BtnViewMed"
        Me.BtnViewMed.Size = New System.Drawing.Size(125, 34)
        Me.BtnViewMed.TabIndex = 2
        Me.BtnViewMed.Text = "Par Médecin"
        Me.BtnViewMed.UseVisualStyleBackColor = False
        '
        'PanelEx2
        '
        Me.PanelEx2.BackColor = System.Drawing.Color.White
        Me.PanelEx2.Controls.Add(Me.TxtCaisse3)
        Me.PanelEx2.Location = New System.Drawing.Point(620, 9)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Size = New System.Drawing.Size(185, 30)
        Me.PanelEx2.TabIndex = 5
        '
        'TxtCaisse3
        '
        Me.TxtCaisse3.BackColor = System.Drawing.Color.White
        Me.TxtCaisse3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtCaisse3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtCaisse3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TxtCaisse3.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.TxtCaisse3.FormattingEnabled = True
        Me.TxtCaisse3.Location = New System.Drawing.Point(0, 0)
        Me.TxtCaisse3.Name = "TxtCaisse3"
        Me.TxtCaisse3.Size = New System.Drawing.Size(185, 25)
        Me.TxtCaisse3.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(554, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Caissier :"
        '
        'PanelEx12
        '
        Me.PanelEx12.BackColor = System.Drawing.Color.White
        Me.PanelEx12.Controls.Add(Me.TxtCaisse2)
        Me.PanelEx12.Location = New System.Drawing.Point(348, 9)
        Me.PanelEx12.Name = "PanelEx12"
        Me.PanelEx12.Size = New System.Drawing.Size(185, 30)
        Me.PanelEx12.TabIndex = 3
        '
        'TxtCaisse2
        '
        Me.TxtCaisse2.BackColor = System.Drawing.Color.White
        Me.TxtCaisse2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtCaisse2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtCaisse2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TxtCaisse2.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.TxtCaisse2.FormattingEnabled = True
        Me.TxtCaisse2.Location = New System.Drawing.Point(0, 0)
        Me.TxtCaisse2.Name = "TxtCaisse2"
        Me.TxtCaisse2.Size = New System.Drawing.Size(185, 25)
        Me.TxtCaisse2.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(276, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Praticien :"
        '
        'TxtCaisse1
        '
        Me.TxtCaisse1.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.TxtCaisse1.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.TxtCaisse1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.TxtCaisse1.ButtonDropDown.Shortcut = DevComponents.DotNetBar.eShortcut.AltDown
        Me.TxtCaisse1.ButtonDropDown.Visible = True
        Me.TxtCaisse1.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.TxtCaisse1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.TxtCaisse1.IsPopupCalendarOpen = False
        Me.TxtCaisse1.Location = New System.Drawing.Point(62, 11)
        Me.TxtCaisse1.MinDate = New Date(2020, 1, 1, 0, 0, 0, 0)
        Me.TxtCaisse1.MonthCalendar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxtCaisse1.MonthCalendar.CommandsBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxtCaisse1.MonthCalendar.DisplayMonth = New Date(2022, 10, 1, 0, 0, 0, 0)
        Me.TxtCaisse1.MonthCalendar.NavigationBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxtCaisse1.Name = "TxtCaisse1"
        Me.TxtCaisse1.Size = New System.Drawing.Size(190, 24)
        Me.TxtCaisse1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.TxtCaisse1.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(14, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 15)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Date :"
        '
        'PnlMain
        '
        Me.PnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.PnlMain.Controls.Add(Me.PnlGridContainer)
        Me.PnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlMain.Location = New System.Drawing.Point(0, 136)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Padding = New System.Windows.Forms.Padding(20, 4, 20, 6)
        Me.PnlMain.Size = New System.Drawing.Size(1283, 396)
        Me.PnlMain.TabIndex = 2
        '
        'PnlGridContainer
        '
        Me.PnlGridContainer.BackColor = System.Drawing.Color.White
        Me.PnlGridContainer.Controls.Add(Me.FlexCaisse)
        Me.PnlGridContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlGridContainer.Location = New System.Drawing.Point(20, 4)
        Me.PnlGridContainer.Name = "PnlGridContainer"
        Me.PnlGridContainer.Padding = New System.Windows.Forms.Padding(1)
        Me.PnlGridContainer.Size = New System.Drawing.Size(1243, 386)
        Me.PnlGridContainer.TabIndex = 0
        '
        'FlexCaisse
        '
        Me.FlexCaisse.AutoResize = True
        Me.FlexCaisse.AutoSizeMode = C1.Win.C1FlexGrid.Classic.AutoSizeSettings.flexAutoSizeRowHeight
        Me.FlexCaisse.BackColor = System.Drawing.Color.White
        Me.FlexCaisse.BackColorAlternate = System.Drawing.Color.WhiteSmoke
        Me.FlexCaisse.BackColorBkg = System.Drawing.Color.White
        Me.FlexCaisse.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FlexCaisse.BackColorSel = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.FlexCaisse.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.FlexCaisse.Cols = 15
        Me.FlexCaisse.ColumnInfo = "15,0,0,0,0,-1,Columns:"
        Me.FlexCaisse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FlexCaisse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexCaisse.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.FlexCaisse.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExNone
        Me.FlexCaisse.FixedCols = 0
        Me.FlexCaisse.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.FlexCaisse.ForeColorFixed = System.Drawing.Color.DimGray
        Me.FlexCaisse.GridColor = System.Drawing.Color.Black
        Me.FlexCaisse.GridColorFixed = System.Drawing.Color.Transparent
        Me.FlexCaisse.Location = New System.Drawing.Point(1, 1)
        Me.FlexCaisse.MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeRestrictColumns
        Me.FlexCaisse.Name = "FlexCaisse"
        Me.FlexCaisse.NodeClosedPicture = Nothing
        Me.FlexCaisse.NodeOpenPicture = Nothing
        Me.FlexCaisse.OutlineCol = -1
        Me.FlexCaisse.RowHeightMin = 42
        Me.FlexCaisse.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FlexCaisse.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.FlexCaisse.Size = New System.Drawing.Size(1241, 384)
        Me.FlexCaisse.StyleInfo = resources.GetString("FlexCaisse.StyleInfo")
        Me.FlexCaisse.TabIndex = 0
        Me.FlexCaisse.TreeColor = System.Drawing.Color.DarkGray
        '
        'PnlKpiArea
        '
        Me.PnlKpiArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.PnlKpiArea.Controls.Add(Me.FL2)
        Me.PnlKpiArea.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PnlKpiArea.Location = New System.Drawing.Point(0, 532)
        Me.PnlKpiArea.Name = "PnlKpiArea"
        Me.PnlKpiArea.Padding = New System.Windows.Forms.Padding(20, 0, 20, 6)
        Me.PnlKpiArea.Size = New System.Drawing.Size(1283, 106)
        Me.PnlKpiArea.TabIndex = 3
        '
        'FL2
        '
        Me.FL2.Controls.Add(Me.PX3)
        Me.FL2.Controls.Add(Me.PX4)
        Me.FL2.Controls.Add(Me.PX5)
        Me.FL2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FL2.Location = New System.Drawing.Point(20, 0)
        Me.FL2.Margin = New System.Windows.Forms.Padding(0)
        Me.FL2.Name = "FL2"
        Me.FL2.Size = New System.Drawing.Size(1243, 100)
        Me.FL2.TabIndex = 0
        Me.FL2.WrapContents = False
        '
        'PX3
        '
        Me.PX3.BackColor = System.Drawing.Color.White
        Me.PX3.Controls.Add(Me.PassV)
        Me.PX3.Controls.Add(Me.LblInfosTTL)
        Me.PX3.Controls.Add(Me.Label4)
        Me.PX3.Controls.Add(Me.TxtCaisse4)
        Me.PX3.Location = New System.Drawing.Point(0, 0)
        Me.PX3.Margin = New System.Windows.Forms.Padding(0, 0, 16, 0)
        Me.PX3.Name = "PX3"
        Me.PX3.Padding = New System.Windows.Forms.Padding(16, 10, 16, 10)
        Me.PX3.Size = New System.Drawing.Size(530, 96)
        Me.PX3.TabIndex = 0
        '
        'PassV
        '
        Me.PassV.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PassV.BackColor = System.Drawing.Color.Transparent
        Me.PassV.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PassV.Image = CType(resources.GetObject("PassV.Image"), System.Drawing.Image)
        Me.PassV.Location = New System.Drawing.Point(490, 12)
        Me.PassV.Name = "PassV"
        Me.PassV.Size = New System.Drawing.Size(24, 24)
        Me.PassV.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PassV.TabIndex = 3
        Me.PassV.TabStop = False
        '
        'LblInfosTTL
        '
        Me.LblInfosTTL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblInfosTTL.AutoEllipsis = True
        Me.LblInfosTTL.Font = New System.Drawing.Font("Segoe UI", 8.5!)
        Me.LblInfosTTL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.LblInfosTTL.Location = New System.Drawing.Point(14, 68)
        Me.LblInfosTTL.Name = "LblInfosTTL"
        Me.LblInfosTTL.Size = New System.Drawing.Size(500, 20)
        Me.LblInfosTTL.TabIndex = 2
        Me.LblInfosTTL.Text = "Espèces : 0  •  CIB : 0  •  Chèque : 0"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 8.5!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(14, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 15)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "TOTAL CAISSE DU JOUR"
        '
        'TxtCaisse4
        '
        Me.TxtCaisse4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtCaisse4.AutoEllipsis = True
        Me.TxtCaisse4.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCaisse4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.TxtCaisse4.Location = New System.Drawing.Point(12, 30)
        Me.TxtCaisse4.Name = "TxtCaisse4"
        Me.TxtCaisse4.Size = New System.Drawing.Size(470, 36)
        Me.TxtCaisse4.TabIndex = 1
        Me.TxtCaisse4.Text = "0 DA"
        Me.TxtCaisse4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PX4
        '
        Me.PX4.BackColor = System.Drawing.Color.White
        Me.PX4.Controls.Add(Me.LblInfosSoin)
        Me.PX4.Controls.Add(Me.Label6)
        Me.PX4.Controls.Add(Me.TxtCaisse5)
        Me.PX4.Location = New System.Drawing.Point(546, 0)
        Me.PX4.Margin = New System.Windows.Forms.Padding(0, 0, 16, 0)
        Me.PX4.Name = "PX4"
        Me.PX4.Padding = New System.Windows.Forms.Padding(16, 10, 16, 10)
        Me.PX4.Size = New System.Drawing.Size(340, 96)
        Me.PX4.TabIndex = 1
        '
        'LblInfosSoin
        '
        Me.LblInfosSoin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblInfosSoin.AutoEllipsis = True
        Me.LblInfosSoin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblInfosSoin.Font = New System.Drawing.Font("Segoe UI", 8.5!)
        Me.LblInfosSoin.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.LblInfosSoin.Location = New System.Drawing.Point(14, 68)
        Me.LblInfosSoin.Name = "LblInfosSoin"
        Me.LblInfosSoin.Size = New System.Drawing.Size(310, 20)
        Me.LblInfosSoin.TabIndex = 2
        Me.LblInfosSoin.Text = "0 soin non encaissé"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 8.5!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(14, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(105, 15)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "ACTIVITÉ / SOINS"
        '
        'TxtCaisse5
        '
        Me.TxtCaisse5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtCaisse5.AutoEllipsis = True
        Me.TxtCaisse5.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCaisse5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.TxtCaisse5.Location = New System.Drawing.Point(12, 30)
        Me.TxtCaisse5.Name = "TxtCaisse5"
        Me.TxtCaisse5.Size = New System.Drawing.Size(310, 36)
        Me.TxtCaisse5.TabIndex = 1
        Me.TxtCaisse5.Text = "0"
        Me.TxtCaisse5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PX5
        '
        Me.PX5.BackColor = System.Drawing.Color.White
        Me.PX5.Controls.Add(Me.LblInfosAAnom)
        Me.PX5.Controls.Add(Me.Label5)
        Me.PX5.Controls.Add(Me.TxtCaisse6)
        Me.PX5.Location = New System.Drawing.Point(902, 0)
        Me.PX5.Margin = New System.Windows.Forms.Padding(0)
        Me.PX5.Name = "PX5"
        Me.PX5.Padding = New System.Windows.Forms.Padding(16, 10, 16, 10)
        Me.PX5.Size = New System.Drawing.Size(340, 96)
        Me.PX5.TabIndex = 2
        '
        'LblInfosAAnom
        '
        Me.LblInfosAAnom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblInfosAAnom.AutoEllipsis = True
        Me.LblInfosAAnom.Font = New System.Drawing.Font("Segoe UI", 8.5!)
        Me.LblInfosAAnom.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.LblInfosAAnom.Location = New System.Drawing.Point(14, 68)
        Me.LblInfosAAnom.Name = "LblInfosAAnom"
        Me.LblInfosAAnom.Size = New System.Drawing.Size(310, 20)
        Me.LblInfosAAnom.TabIndex = 2
        Me.LblInfosAAnom.Text = "✓ Aucun écart constaté"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 8.5!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(14, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(147, 15)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "CONTRÔLE / ANOMALIES"
        '
        'TxtCaisse6
        '
        Me.TxtCaisse6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtCaisse6.AutoEllipsis = True
        Me.TxtCaisse6.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCaisse6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.TxtCaisse6.Location = New System.Drawing.Point(12, 30)
        Me.TxtCaisse6.Name = "TxtCaisse6"
        Me.TxtCaisse6.Size = New System.Drawing.Size(310, 36)
        Me.TxtCaisse6.TabIndex = 1
        Me.TxtCaisse6.Text = "0"
        Me.TxtCaisse6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PnlBottom
        '
        Me.PnlBottom.BackColor = System.Drawing.Color.White
        Me.PnlBottom.Controls.Add(Me.BtnFermer)
        Me.PnlBottom.Controls.Add(Me.LblHelp)
        Me.PnlBottom.Controls.Add(Me.Prog1)
        Me.PnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PnlBottom.Location = New System.Drawing.Point(0, 638)
        Me.PnlBottom.Name = "PnlBottom"
        Me.PnlBottom.Padding = New System.Windows.Forms.Padding(20, 6, 20, 6)
        Me.PnlBottom.Size = New System.Drawing.Size(1283, 44)
        Me.PnlBottom.TabIndex = 4
        '
        'BtnFermer
        '
        Me.BtnFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFermer.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnFermer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnFermer.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtnFermer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnFermer.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BtnFermer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.BtnFermer.Location = New System.Drawing.Point(1148, 6)
        Me.BtnFermer.Name = "BtnFermer"
        Me.BtnFermer.Size = New System.Drawing.Size(115, 30)
        Me.BtnFermer.TabIndex = 1
        Me.BtnFermer.Text = "Fermer (Échap)"
        Me.BtnFermer.UseVisualStyleBackColor = False
        '
        'LblHelp
        '
        Me.LblHelp.AutoSize = True
        Me.LblHelp.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.LblHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.LblHelp.Location = New System.Drawing.Point(20, 14)
        Me.LblHelp.Name = "LblHelp"
        Me.LblHelp.Size = New System.Drawing.Size(565, 15)
        Me.LblHelp.TabIndex = 0
        Me.LblHelp.Text = "💡 Double-clic pour ouvrir le dossier médical • Clic droit pour options & modific" & _
    "ations • [Échap] pour fermer"
        '
        'Prog1
        '
        Me.Prog1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Prog1.Location = New System.Drawing.Point(20, 34)
        Me.Prog1.Name = "Prog1"
        Me.Prog1.Size = New System.Drawing.Size(1243, 4)
        Me.Prog1.TabIndex = 2
        Me.Prog1.Visible = False
        '
        'MenuCaisse
        '
        Me.MenuCaisse.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuCaisse.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuCaisseMod, Me.MenuCaisseDel, Me.MenuCaissePai, Me.BonDeVersementToolStripMenuItem, Me.MenuCaisseCancelVers, Me.CopierToolStripMenuItem})
        Me.MenuCaisse.Name = "MenuCaisse"
        Me.MenuCaisse.Size = New System.Drawing.Size(174, 160)
        '
        'MenuCaisseMod
        '
        Me.MenuCaisseMod.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuModMed, Me.MenuModAgent, Me.MenuModeDate, Me.MenuModVers, Me.MenuModCout})
        Me.MenuCaisseMod.Image = CType(resources.GetObject("MenuCaisseMod.Image"), System.Drawing.Image)
        Me.MenuCaisseMod.Name = "MenuCaisseMod"
        Me.MenuCaisseMod.Size = New System.Drawing.Size(173, 26)
        Me.MenuCaisseMod.Text = "Modifier"
        '
        'MenuModMed
        '
        Me.MenuModMed.Name = "MenuModMed"
        Me.MenuModMed.Size = New System.Drawing.Size(129, 22)
        Me.MenuModMed.Text = "Médecin"
        '
        'MenuModAgent
        '
        Me.MenuModAgent.Name = "MenuModAgent"
        Me.MenuModAgent.Size = New System.Drawing.Size(129, 22)
        Me.MenuModAgent.Text = "Agent"
        '
        'MenuModeDate
        '
        Me.MenuModeDate.Name = "MenuModeDate"
        Me.MenuModeDate.Size = New System.Drawing.Size(129, 22)
        Me.MenuModeDate.Text = "Date"
        '
        'MenuModVers
        '
        Me.MenuModVers.Name = "MenuModVers"
        Me.MenuModVers.Size = New System.Drawing.Size(129, 22)
        Me.MenuModVers.Text = "Versement"
        '
        'MenuModCout
        '
        Me.MenuModCout.Name = "MenuModCout"
        Me.MenuModCout.Size = New System.Drawing.Size(129, 22)
        Me.MenuModCout.Text = "Coût total"
        '
        'MenuCaisseDel
        '
        Me.MenuCaisseDel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(28, Byte), Integer))
        Me.MenuCaisseDel.Name = "MenuCaisseDel"
        Me.MenuCaisseDel.Size = New System.Drawing.Size(173, 26)
        Me.MenuCaisseDel.Text = "Supprimer le soin"
        '
        'MenuCaissePai
        '
        Me.MenuCaissePai.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PaiCIB, Me.PaiEspc, Me.ChéqueToolStripMenuItem})
        Me.MenuCaissePai.Name = "MenuCaissePai"
        Me.MenuCaissePai.Size = New System.Drawing.Size(173, 26)
        Me.MenuCaissePai.Text = "Type de paiement"
        '
        'PaiCIB
        '
        Me.PaiCIB.Name = "PaiCIB"
        Me.PaiCIB.Size = New System.Drawing.Size(115, 22)
        Me.PaiCIB.Text = "CIB"
        '
        'PaiEspc
        '
        Me.PaiEspc.Name = "PaiEspc"
        Me.PaiEspc.Size = New System.Drawing.Size(115, 22)
        Me.PaiEspc.Text = "Espèces"
        '
        'ChéqueToolStripMenuItem
        '
        Me.ChéqueToolStripMenuItem.Name = "ChéqueToolStripMenuItem"
        Me.ChéqueToolStripMenuItem.Size = New System.Drawing.Size(115, 22)
        Me.ChéqueToolStripMenuItem.Text = "Chèque"
        '
        'BonDeVersementToolStripMenuItem
        '
        Me.BonDeVersementToolStripMenuItem.Name = "BonDeVersementToolStripMenuItem"
        Me.BonDeVersementToolStripMenuItem.Size = New System.Drawing.Size(173, 26)
        Me.BonDeVersementToolStripMenuItem.Text = "Bon de versement"
        '
        'MenuCaisseCancelVers
        '
        Me.MenuCaisseCancelVers.Enabled = False
        Me.MenuCaisseCancelVers.Name = "MenuCaisseCancelVers"
        Me.MenuCaisseCancelVers.Size = New System.Drawing.Size(173, 26)
        Me.MenuCaisseCancelVers.Text = "Annuler paiement"
        '
        'CopierToolStripMenuItem
        '
        Me.CopierToolStripMenuItem.Name = "CopierToolStripMenuItem"
        Me.CopierToolStripMenuItem.Size = New System.Drawing.Size(173, 26)
        Me.CopierToolStripMenuItem.Text = "Copier"
        '
        'BGSendHist
        '
        Me.BGSendHist.WorkerReportsProgress = True
        Me.BGSendHist.WorkerSupportsCancellation = True
        '
        'MenuJournal
        '
        Me.MenuJournal.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuJournal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenujournalD, Me.MenujournalR, Me.MenujournalSend})
        Me.MenuJournal.Name = "MenuJournal"
        Me.MenuJournal.Size = New System.Drawing.Size(259, 70)
        '
        'MenujournalD
        '
        Me.MenujournalD.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.MenujournalD.Name = "MenujournalD"
        Me.MenujournalD.Size = New System.Drawing.Size(258, 22)
        Me.MenujournalD.Text = "📄 Journal détaillé (A4)"
        '
        'MenujournalR
        '
        Me.MenujournalR.Name = "MenujournalR"
        Me.MenujournalR.Size = New System.Drawing.Size(258, 22)
        Me.MenujournalR.Text = "📊 Journal résumé"
        '
        'MenujournalSend
        '
        Me.MenujournalSend.Name = "MenujournalSend"
        Me.MenujournalSend.Size = New System.Drawing.Size(258, 22)
        Me.MenujournalSend.Text = "📱 Envoyer au médecin (WhatsApp)"
        '
        'MenuCFG
        '
        Me.MenuCFG.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuCFG.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuCFGPrinters, Me.ToolStripSeparator1, Me.OpsTK, Me.MenuCfgDATA, Me.ConfigurationToolStripMenuItem, Me.AffichageToolStripMenuItem})
        Me.MenuCFG.Name = "MenuTRT"
        Me.MenuCFG.Size = New System.Drawing.Size(234, 120)
        '
        'MenuCFGPrinters
        '
        Me.MenuCFGPrinters.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.MenuCFGPrinters.Name = "MenuCFGPrinters"
        Me.MenuCFGPrinters.Size = New System.Drawing.Size(233, 22)
        Me.MenuCFGPrinters.Text = "Imprimantes"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(230, 6)
        '
        'OpsTK
        '
        Me.OpsTK.Name = "OpsTK"
        Me.OpsTK.Size = New System.Drawing.Size(233, 22)
        Me.OpsTK.Text = "Imprimer le bon de versement"
        '
        'MenuCfgDATA
        '
        Me.MenuCfgDATA.Name = "MenuCfgDATA"
        Me.MenuCfgDATA.Size = New System.Drawing.Size(233, 22)
        Me.MenuCfgDATA.Text = "Synchroniser / Send Data"
        '
        'ConfigurationToolStripMenuItem
        '
        Me.ConfigurationToolStripMenuItem.Name = "ConfigurationToolStripMenuItem"
        Me.ConfigurationToolStripMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.ConfigurationToolStripMenuItem.Text = "Configuration"
        '
        'AffichageToolStripMenuItem
        '
        Me.AffichageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuV1, Me.MenuV2, Me.MenuV3})
        Me.AffichageToolStripMenuItem.Name = "AffichageToolStripMenuItem"
        Me.AffichageToolStripMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.AffichageToolStripMenuItem.Text = "Mode d'affichage"
        '
        'MenuV1
        '
        Me.MenuV1.Checked = True
        Me.MenuV1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuV1.Name = "MenuV1"
        Me.MenuV1.Size = New System.Drawing.Size(186, 22)
        Me.MenuV1.Text = "Caisse"
        '
        'MenuV2
        '
        Me.MenuV2.Name = "MenuV2"
        Me.MenuV2.Size = New System.Drawing.Size(186, 22)
        Me.MenuV2.Text = "Grouper par Agent"
        '
        'MenuV3
        '
        Me.MenuV3.Name = "MenuV3"
        Me.MenuV3.Size = New System.Drawing.Size(186, 22)
        Me.MenuV3.Text = "Grouper par médecin"
        '
        'ImgList
        '
        Me.ImgList.ImageStream = CType(resources.GetObject("ImgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImgList.Images.SetKeyName(0, "credit-card.png")
        '
        'Process1
        '
        Me.Process1.StartInfo.Domain = ""
        Me.Process1.StartInfo.LoadUserProfile = False
        Me.Process1.StartInfo.Password = Nothing
        Me.Process1.StartInfo.StandardErrorEncoding = Nothing
        Me.Process1.StartInfo.StandardOutputEncoding = Nothing
        Me.Process1.StartInfo.UserName = ""
        Me.Process1.SynchronizingObject = Me
        '
        'Panel3
        '
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(200, 100)
        Me.Panel3.TabIndex = 0
        '
        'FL1
        '
        Me.FL1.Location = New System.Drawing.Point(0, 0)
        Me.FL1.Name = "FL1"
        Me.FL1.Size = New System.Drawing.Size(200, 100)
        Me.FL1.TabIndex = 0
        '
        'PX1
        '
        Me.PX1.Location = New System.Drawing.Point(0, 0)
        Me.PX1.Name = "PX1"
        Me.PX1.Size = New System.Drawing.Size(200, 100)
        Me.PX1.TabIndex = 0
        '
        'PX2
        '
        Me.PX2.Location = New System.Drawing.Point(0, 0)
        Me.PX2.Name = "PX2"
        Me.PX2.Size = New System.Drawing.Size(200, 100)
        Me.PX2.TabIndex = 0
        '
        'FrmCaisse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.CancelButton = Me.BtnFermer
        Me.ClientSize = New System.Drawing.Size(1283, 682)
        Me.Controls.Add(Me.PnlMain)
        Me.Controls.Add(Me.PnlKpiArea)
        Me.Controls.Add(Me.PnlBottom)
        Me.Controls.Add(Me.PnlFilterBar)
        Me.Controls.Add(Me.PnlHeader)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(1000, 600)
        Me.Name = "FrmCaisse"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FENNEDEX Free - Caisse & Règlements"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.PnlHeader.ResumeLayout(False)
        Me.PnlHeader.PerformLayout()
        Me.PnlFilterBar.ResumeLayout(False)
        Me.PnlFilterCard.ResumeLayout(False)
        Me.PnlFilterCard.PerformLayout()
        Me.PnlViewButtons.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx12.ResumeLayout(False)
        CType(Me.TxtCaisse1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlMain.ResumeLayout(False)
        Me.PnlGridContainer.ResumeLayout(False)
        CType(Me.FlexCaisse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlKpiArea.ResumeLayout(False)
        Me.FL2.ResumeLayout(False)
        Me.PX3.ResumeLayout(False)
        Me.PX3.PerformLayout()
        CType(Me.PassV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PX4.ResumeLayout(False)
        Me.PX4.PerformLayout()
        Me.PX5.ResumeLayout(False)
        Me.PX5.PerformLayout()
        Me.PnlBottom.ResumeLayout(False)
        Me.PnlBottom.PerformLayout()
        Me.MenuCaisse.ResumeLayout(False)
        Me.MenuJournal.ResumeLayout(False)
        Me.MenuCFG.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
