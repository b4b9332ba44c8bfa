Partial Class FrmHisto
    Inherits System.Windows.Forms.Form


    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmHisto))
        Me.FlexHisto = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.PanelEx20 = New DevComponents.DotNetBar.PanelEx()
        Me.CmdDtMonth = New System.Windows.Forms.PictureBox()
        Me.LblSearch = New System.Windows.Forms.Label()
        Me.PanelEx16 = New DevComponents.DotNetBar.PanelEx()
        Me.CmdHistoPrintPRT = New System.Windows.Forms.Button()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.InfosC6 = New System.Windows.Forms.Label()
        Me.InfosC5 = New System.Windows.Forms.Label()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.InfosC4 = New System.Windows.Forms.Label()
        Me.CmdFiltreH = New System.Windows.Forms.PictureBox()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.InfosC3 = New System.Windows.Forms.Label()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.InfosC2 = New System.Windows.Forms.Label()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.InfosC1 = New System.Windows.Forms.Label()
        Me.TxtHist5 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdHistoExport = New System.Windows.Forms.Button()
        Me.TxtHist4 = New System.Windows.Forms.ComboBox()
        Me.CmdHistoPrint = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PanelEx23 = New DevComponents.DotNetBar.PanelEx()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.InfosC0 = New System.Windows.Forms.Label()
        Me.TxtH3 = New System.Windows.Forms.DateTimePicker()
        Me.TxtH0 = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmdSearchHisto = New System.Windows.Forms.Button()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.MenuFiltre = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuF0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuF1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuF2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuF3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuF4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuF5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuF6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabHisto = New System.Windows.Forms.TabControl()
        Me.TAB1 = New System.Windows.Forms.TabPage()
        Me.TAB2 = New System.Windows.Forms.TabPage()
        Me.FlexSuivPrt = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx10 = New DevComponents.DotNetBar.PanelEx()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtHPrt10 = New System.Windows.Forms.Label()
        Me.PanelEx9 = New DevComponents.DotNetBar.PanelEx()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtHPrt9 = New System.Windows.Forms.Label()
        Me.TxtHPrt3 = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.CmdFiltreSP = New System.Windows.Forms.PictureBox()
        Me.PanelEx5 = New DevComponents.DotNetBar.PanelEx()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtHPrt8 = New System.Windows.Forms.Label()
        Me.PanelEx6 = New DevComponents.DotNetBar.PanelEx()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtHPrt7 = New System.Windows.Forms.Label()
        Me.PanelEx7 = New DevComponents.DotNetBar.PanelEx()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtHPrt6 = New System.Windows.Forms.Label()
        Me.TxtHPrt4 = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CmdHPrtExp = New System.Windows.Forms.Button()
        Me.TxtHPrt2 = New System.Windows.Forms.ComboBox()
        Me.CmdHPrtPrint = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.PanelEx8 = New DevComponents.DotNetBar.PanelEx()
        Me.TxtHPrt11 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtHPrt5 = New System.Windows.Forms.Label()
        Me.TxtHPrt1 = New System.Windows.Forms.DateTimePicker()
        Me.TxtHPrt0 = New System.Windows.Forms.DateTimePicker()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.CmdHPrtFind = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TAB3 = New System.Windows.Forms.TabPage()
        Me.FlexCRD = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.PanelEx11 = New DevComponents.DotNetBar.PanelEx()
        Me.CmdFiltreIMP = New System.Windows.Forms.PictureBox()
        Me.PanelEx12 = New DevComponents.DotNetBar.PanelEx()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtCdr7 = New System.Windows.Forms.Label()
        Me.PanelEx13 = New DevComponents.DotNetBar.PanelEx()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TxtCdr6 = New System.Windows.Forms.Label()
        Me.PanelEx14 = New DevComponents.DotNetBar.PanelEx()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TxtCdr5 = New System.Windows.Forms.Label()
        Me.TxtCdr3 = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.CmdImpExp = New System.Windows.Forms.Button()
        Me.TxtCdr2 = New System.Windows.Forms.ComboBox()
        Me.CmdImpPrint = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.PanelEx15 = New DevComponents.DotNetBar.PanelEx()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TxtCdr4 = New System.Windows.Forms.Label()
        Me.TxtCdr1 = New System.Windows.Forms.DateTimePicker()
        Me.TxtCdr0 = New System.Windows.Forms.DateTimePicker()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.CmdImpFind = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        CType(Me.FlexHisto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx20.SuspendLayout()
        CType(Me.CmdDtMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx16.SuspendLayout()
        CType(Me.CmdFiltreH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx3.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.PanelEx23.SuspendLayout()
        Me.MenuFiltre.SuspendLayout()
        Me.TabHisto.SuspendLayout()
        Me.TAB1.SuspendLayout()
        Me.TAB2.SuspendLayout()
        CType(Me.FlexSuivPrt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx4.SuspendLayout()
        Me.PanelEx10.SuspendLayout()
        Me.PanelEx9.SuspendLayout()
        CType(Me.CmdFiltreSP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx5.SuspendLayout()
        Me.PanelEx6.SuspendLayout()
        Me.PanelEx7.SuspendLayout()
        Me.PanelEx8.SuspendLayout()
        Me.TAB3.SuspendLayout()
        CType(Me.FlexCRD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx11.SuspendLayout()
        CType(Me.CmdFiltreIMP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx12.SuspendLayout()
        Me.PanelEx13.SuspendLayout()
        Me.PanelEx14.SuspendLayout()
        Me.PanelEx15.SuspendLayout()
        Me.SuspendLayout()
        'FlexHisto
        Me.FlexHisto.AllowBigSelection = False
        Me.FlexHisto.AllowSelection = False
        Me.FlexHisto.BackColor = System.Drawing.Color.White
        Me.FlexHisto.BackColorAlternate = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.FlexHisto.BackColorBkg = System.Drawing.Color.White
        Me.FlexHisto.BackColorFixed = System.Drawing.Color.White
        Me.FlexHisto.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FlexHisto.ColumnInfo = "10,0,0,0,0,-1,Columns:"
        Me.FlexHisto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexHisto.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.FlexHisto.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.SortShow
        Me.FlexHisto.FixedCols = 0
        Me.FlexHisto.Font = New System.Drawing.Font("Segoe UI", 9.749999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlexHisto.GridColor = System.Drawing.Color.White
        Me.FlexHisto.GridColorFixed = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.FlexHisto.Location = New System.Drawing.Point(3, 213)
        Me.FlexHisto.Name = "FlexHisto"
        Me.FlexHisto.NodeClosedPicture = Nothing
        Me.FlexHisto.NodeOpenPicture = Nothing
        Me.FlexHisto.OutlineCol = -1
        Me.FlexHisto.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FlexHisto.Size = New System.Drawing.Size(1342, 459)
        Me.FlexHisto.StyleInfo = resources.GetString("FlexHisto.StyleInfo")
        Me.FlexHisto.TabIndex = 208
        Me.FlexHisto.TreeColor = System.Drawing.Color.DarkGray
        'PanelEx20
        Me.PanelEx20.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx20.Controls.Add(Me.CmdDtMonth)
        Me.PanelEx20.Controls.Add(Me.LblSearch)
        Me.PanelEx20.Controls.Add(Me.PanelEx16)
        Me.PanelEx20.Controls.Add(Me.CmdFiltreH)
        Me.PanelEx20.Controls.Add(Me.PanelEx3)
        Me.PanelEx20.Controls.Add(Me.PanelEx2)
        Me.PanelEx20.Controls.Add(Me.PanelEx1)
        Me.PanelEx20.Controls.Add(Me.TxtHist5)
        Me.PanelEx20.Controls.Add(Me.Label1)
        Me.PanelEx20.Controls.Add(Me.CmdHistoExport)
        Me.PanelEx20.Controls.Add(Me.TxtHist4)
        Me.PanelEx20.Controls.Add(Me.CmdHistoPrint)
        Me.PanelEx20.Controls.Add(Me.Label6)
        Me.PanelEx20.Controls.Add(Me.PanelEx23)
        Me.PanelEx20.Controls.Add(Me.TxtH3)
        Me.PanelEx20.Controls.Add(Me.TxtH0)
        Me.PanelEx20.Controls.Add(Me.Label2)
        Me.PanelEx20.Controls.Add(Me.CmdSearchHisto)
        Me.PanelEx20.Controls.Add(Me.Label54)
        Me.PanelEx20.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx20.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelEx20.Location = New System.Drawing.Point(3, 3)
        Me.PanelEx20.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx20.Name = "PanelEx20"
        Me.PanelEx20.Size = New System.Drawing.Size(1342, 210)
        Me.PanelEx20.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx20.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx20.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx20.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx20.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PanelEx20.Style.CornerDiameter = 20
        Me.PanelEx20.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx20.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx20.Style.GradientAngle = 90
        Me.PanelEx20.TabIndex = 209
        Me.PanelEx20.Text = " "
        'CmdDtMonth
        Me.CmdDtMonth.BackgroundImage = CType(resources.GetObject("CmdDtMonth.BackgroundImage"), System.Drawing.Image)
        Me.CmdDtMonth.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDtMonth.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDtMonth.Location = New System.Drawing.Point(128, 20)
        Me.CmdDtMonth.Name = "CmdDtMonth"
        Me.CmdDtMonth.Size = New System.Drawing.Size(28, 26)
        Me.CmdDtMonth.TabIndex = 427
        Me.CmdDtMonth.TabStop = False
        'LblSearch
        Me.LblSearch.AutoSize = True
        Me.LblSearch.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSearch.ForeColor = System.Drawing.Color.Red
        Me.LblSearch.Location = New System.Drawing.Point(158, 126)
        Me.LblSearch.Name = "LblSearch"
        Me.LblSearch.Size = New System.Drawing.Size(169, 21)
        Me.LblSearch.TabIndex = 411
        Me.LblSearch.Text = "Recherche en cours ..."
        Me.LblSearch.Visible = False
        'PanelEx16
        Me.PanelEx16.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx16.Controls.Add(Me.CmdHistoPrintPRT)
        Me.PanelEx16.Controls.Add(Me.Label32)
        Me.PanelEx16.Controls.Add(Me.Label31)
        Me.PanelEx16.Controls.Add(Me.Label30)
        Me.PanelEx16.Controls.Add(Me.InfosC6)
        Me.PanelEx16.Controls.Add(Me.InfosC5)
        Me.PanelEx16.Controls.Add(Me.Panel15)
        Me.PanelEx16.Controls.Add(Me.Label16)
        Me.PanelEx16.Controls.Add(Me.InfosC4)
        Me.PanelEx16.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx16.Location = New System.Drawing.Point(727, 118)
        Me.PanelEx16.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx16.Name = "PanelEx16"
        Me.PanelEx16.Size = New System.Drawing.Size(543, 80)
        Me.PanelEx16.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx16.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx16.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx16.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx16.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx16.Style.CornerDiameter = 20
        Me.PanelEx16.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx16.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx16.Style.GradientAngle = 180
        Me.PanelEx16.TabIndex = 395
        Me.PanelEx16.Text = " "
        'CmdHistoPrintPRT
        Me.CmdHistoPrintPRT.BackColor = System.Drawing.Color.Orchid
        Me.CmdHistoPrintPRT.BackgroundImage = CType(resources.GetObject("CmdHistoPrintPRT.BackgroundImage"), System.Drawing.Image)
        Me.CmdHistoPrintPRT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdHistoPrintPRT.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdHistoPrintPRT.ForeColor = System.Drawing.Color.White
        Me.CmdHistoPrintPRT.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CmdHistoPrintPRT.Location = New System.Drawing.Point(497, 23)
        Me.CmdHistoPrintPRT.Name = "CmdHistoPrintPRT"
        Me.CmdHistoPrintPRT.Size = New System.Drawing.Size(37, 34)
        Me.CmdHistoPrintPRT.TabIndex = 252
        Me.CmdHistoPrintPRT.UseVisualStyleBackColor = False
        'Label32
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Location = New System.Drawing.Point(394, 29)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(86, 21)
        Me.Label32.TabIndex = 243
        Me.Label32.Text = "Total labo"
        'Label31
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Location = New System.Drawing.Point(213, 29)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(86, 21)
        Me.Label31.TabIndex = 242
        Me.Label31.Text = "Total coût"
        'Label30
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Location = New System.Drawing.Point(52, 29)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(73, 21)
        Me.Label30.TabIndex = 241
        Me.Label30.Text = "Nombre"
        'InfosC6
        Me.InfosC6.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfosC6.ForeColor = System.Drawing.Color.Black
        Me.InfosC6.Location = New System.Drawing.Point(327, 50)
        Me.InfosC6.Name = "InfosC6"
        Me.InfosC6.Size = New System.Drawing.Size(153, 21)
        Me.InfosC6.TabIndex = 240
        Me.InfosC6.Text = "0"
        Me.InfosC6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'InfosC5
        Me.InfosC5.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfosC5.ForeColor = System.Drawing.Color.Black
        Me.InfosC5.Location = New System.Drawing.Point(147, 50)
        Me.InfosC5.Name = "InfosC5"
        Me.InfosC5.Size = New System.Drawing.Size(152, 21)
        Me.InfosC5.TabIndex = 239
        Me.InfosC5.Text = "0"
        Me.InfosC5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Panel15
        Me.Panel15.BackColor = System.Drawing.Color.Orchid
        Me.Panel15.BackgroundImage = CType(resources.GetObject("Panel15.BackgroundImage"), System.Drawing.Image)
        Me.Panel15.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel15.Location = New System.Drawing.Point(0, 0)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(46, 80)
        Me.Panel15.TabIndex = 238
        'Label16
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Orchid
        Me.Label16.Location = New System.Drawing.Point(52, 8)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(225, 21)
        Me.Label16.TabIndex = 236
        Me.Label16.Text = "Implants && prothèses soldés"
        'InfosC4
        Me.InfosC4.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfosC4.ForeColor = System.Drawing.Color.Black
        Me.InfosC4.Location = New System.Drawing.Point(51, 50)
        Me.InfosC4.Name = "InfosC4"
        Me.InfosC4.Size = New System.Drawing.Size(90, 25)
        Me.InfosC4.TabIndex = 238
        Me.InfosC4.Text = "0"
        Me.InfosC4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'CmdFiltreH
        Me.CmdFiltreH.BackgroundImage = CType(resources.GetObject("CmdFiltreH.BackgroundImage"), System.Drawing.Image)
        Me.CmdFiltreH.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdFiltreH.Location = New System.Drawing.Point(128, 95)
        Me.CmdFiltreH.Name = "CmdFiltreH"
        Me.CmdFiltreH.Size = New System.Drawing.Size(28, 26)
        Me.CmdFiltreH.TabIndex = 379
        Me.CmdFiltreH.TabStop = False
        'PanelEx3
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx3.Controls.Add(Me.Panel4)
        Me.PanelEx3.Controls.Add(Me.Label7)
        Me.PanelEx3.Controls.Add(Me.InfosC3)
        Me.PanelEx3.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx3.Location = New System.Drawing.Point(447, 118)
        Me.PanelEx3.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Size = New System.Drawing.Size(260, 80)
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx3.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx3.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx3.Style.CornerDiameter = 20
        Me.PanelEx3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx3.Style.GradientAngle = 180
        Me.PanelEx3.TabIndex = 366
        Me.PanelEx3.Text = " "
        'Panel4
        Me.Panel4.BackColor = System.Drawing.Color.DarkOrange
        Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
        Me.Panel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(46, 80)
        Me.Panel4.TabIndex = 238
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.DarkOrange
        Me.Label7.Location = New System.Drawing.Point(52, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(135, 21)
        Me.Label7.TabIndex = 236
        Me.Label7.Text = "Part du médecin"
        'InfosC3
        Me.InfosC3.AutoSize = True
        Me.InfosC3.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfosC3.ForeColor = System.Drawing.Color.Black
        Me.InfosC3.Location = New System.Drawing.Point(52, 41)
        Me.InfosC3.Name = "InfosC3"
        Me.InfosC3.Size = New System.Drawing.Size(23, 25)
        Me.InfosC3.TabIndex = 240
        Me.InfosC3.Text = "0"
        Me.InfosC3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'PanelEx2
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.Controls.Add(Me.Panel3)
        Me.PanelEx2.Controls.Add(Me.Label4)
        Me.PanelEx2.Controls.Add(Me.InfosC2)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Location = New System.Drawing.Point(1010, 20)
        Me.PanelEx2.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Size = New System.Drawing.Size(260, 80)
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx2.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx2.Style.CornerDiameter = 20
        Me.PanelEx2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx2.Style.GradientAngle = 180
        Me.PanelEx2.TabIndex = 362
        Me.PanelEx2.Text = " "
        'Panel3
        Me.Panel3.BackColor = System.Drawing.Color.LightSeaGreen
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(46, 80)
        Me.Panel3.TabIndex = 238
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.LightSeaGreen
        Me.Label4.Location = New System.Drawing.Point(52, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 21)
        Me.Label4.TabIndex = 236
        Me.Label4.Text = "Total"
        'InfosC2
        Me.InfosC2.AutoSize = True
        Me.InfosC2.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfosC2.ForeColor = System.Drawing.Color.Black
        Me.InfosC2.Location = New System.Drawing.Point(51, 41)
        Me.InfosC2.Name = "InfosC2"
        Me.InfosC2.Size = New System.Drawing.Size(23, 25)
        Me.InfosC2.TabIndex = 238
        Me.InfosC2.Text = "0"
        Me.InfosC2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'PanelEx1
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.Panel2)
        Me.PanelEx1.Controls.Add(Me.Label5)
        Me.PanelEx1.Controls.Add(Me.InfosC1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Location = New System.Drawing.Point(727, 20)
        Me.PanelEx1.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(260, 80)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx1.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx1.Style.CornerDiameter = 20
        Me.PanelEx1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx1.Style.GradientAngle = 180
        Me.PanelEx1.TabIndex = 358
        Me.PanelEx1.Text = " "
        'Panel2
        Me.Panel2.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(46, 80)
        Me.Panel2.TabIndex = 238
        'Label5
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.Label5.Location = New System.Drawing.Point(55, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(155, 21)
        Me.Label5.TabIndex = 236
        Me.Label5.Text = "Nombre de patient"
        'InfosC1
        Me.InfosC1.AutoSize = True
        Me.InfosC1.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfosC1.ForeColor = System.Drawing.Color.Black
        Me.InfosC1.Location = New System.Drawing.Point(55, 41)
        Me.InfosC1.Name = "InfosC1"
        Me.InfosC1.Size = New System.Drawing.Size(23, 25)
        Me.InfosC1.TabIndex = 237
        Me.InfosC1.Text = "0"
        Me.InfosC1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'TxtHist5
        Me.TxtHist5.BackColor = System.Drawing.Color.White
        Me.TxtHist5.Font = New System.Drawing.Font("Segoe UI", 11.25!)
        Me.TxtHist5.FormattingEnabled = True
        Me.TxtHist5.Location = New System.Drawing.Point(162, 95)
        Me.TxtHist5.Name = "TxtHist5"
        Me.TxtHist5.Size = New System.Drawing.Size(262, 28)
        Me.TxtHist5.TabIndex = 253
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(16, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 21)
        Me.Label1.TabIndex = 252
        Me.Label1.Text = "Mot clé"
        'CmdHistoExport
        Me.CmdHistoExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.CmdHistoExport.Font = New System.Drawing.Font("Segoe UI", 11.25!)
        Me.CmdHistoExport.ForeColor = System.Drawing.Color.White
        Me.CmdHistoExport.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CmdHistoExport.Location = New System.Drawing.Point(293, 156)
        Me.CmdHistoExport.Name = "CmdHistoExport"
        Me.CmdHistoExport.Size = New System.Drawing.Size(131, 42)
        Me.CmdHistoExport.TabIndex = 251
        Me.CmdHistoExport.Text = "Exporter"
        Me.CmdHistoExport.UseVisualStyleBackColor = False
        'TxtHist4
        Me.TxtHist4.BackColor = System.Drawing.Color.White
        Me.TxtHist4.Font = New System.Drawing.Font("Segoe UI", 11.25!)
        Me.TxtHist4.FormattingEnabled = True
        Me.TxtHist4.Location = New System.Drawing.Point(162, 58)
        Me.TxtHist4.Name = "TxtHist4"
        Me.TxtHist4.Size = New System.Drawing.Size(262, 28)
        Me.TxtHist4.TabIndex = 251
        'CmdHistoPrint
        Me.CmdHistoPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.CmdHistoPrint.Font = New System.Drawing.Font("Segoe UI", 11.25!)
        Me.CmdHistoPrint.ForeColor = System.Drawing.Color.White
        Me.CmdHistoPrint.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CmdHistoPrint.Location = New System.Drawing.Point(156, 156)
        Me.CmdHistoPrint.Name = "CmdHistoPrint"
        Me.CmdHistoPrint.Size = New System.Drawing.Size(131, 42)
        Me.CmdHistoPrint.TabIndex = 250
        Me.CmdHistoPrint.Text = "Imprimer"
        Me.CmdHistoPrint.UseVisualStyleBackColor = False
        'Label6
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(280, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 21)
        Me.Label6.TabIndex = 193
        Me.Label6.Text = "au"
        'PanelEx23
        Me.PanelEx23.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx23.Controls.Add(Me.Panel1)
        Me.PanelEx23.Controls.Add(Me.Label63)
        Me.PanelEx23.Controls.Add(Me.InfosC0)
        Me.PanelEx23.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx23.Location = New System.Drawing.Point(447, 20)
        Me.PanelEx23.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx23.Name = "PanelEx23"
        Me.PanelEx23.Size = New System.Drawing.Size(260, 80)
        Me.PanelEx23.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx23.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx23.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx23.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx23.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx23.Style.CornerDiameter = 20
        Me.PanelEx23.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx23.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx23.Style.GradientAngle = 180
        Me.PanelEx23.TabIndex = 351
        Me.PanelEx23.Text = " "
        'Panel1
        Me.Panel1.BackColor = System.Drawing.Color.SteelBlue
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(46, 80)
        Me.Panel1.TabIndex = 238
        'Label63
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label63.Location = New System.Drawing.Point(55, 8)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(140, 21)
        Me.Label63.TabIndex = 236
        Me.Label63.Text = "Résultats trouvés"
        'InfosC0
        Me.InfosC0.AutoSize = True
        Me.InfosC0.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfosC0.ForeColor = System.Drawing.Color.Black
        Me.InfosC0.Location = New System.Drawing.Point(55, 41)
        Me.InfosC0.Name = "InfosC0"
        Me.InfosC0.Size = New System.Drawing.Size(23, 25)
        Me.InfosC0.TabIndex = 237
        Me.InfosC0.Text = "0"
        Me.InfosC0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'TxtH3
        Me.TxtH3.CustomFormat = ""
        Me.TxtH3.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtH3.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtH3.Location = New System.Drawing.Point(312, 20)
        Me.TxtH3.Name = "TxtH3"
        Me.TxtH3.Size = New System.Drawing.Size(112, 29)
        Me.TxtH3.TabIndex = 248
        'TxtH0
        Me.TxtH0.CustomFormat = ""
        Me.TxtH0.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtH0.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtH0.Location = New System.Drawing.Point(162, 20)
        Me.TxtH0.Name = "TxtH0"
        Me.TxtH0.Size = New System.Drawing.Size(112, 29)
        Me.TxtH0.TabIndex = 247
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(16, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 21)
        Me.Label2.TabIndex = 194
        Me.Label2.Text = "Médecin"
        'CmdSearchHisto
        Me.CmdSearchHisto.BackColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.CmdSearchHisto.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSearchHisto.ForeColor = System.Drawing.Color.White
        Me.CmdSearchHisto.Location = New System.Drawing.Point(20, 156)
        Me.CmdSearchHisto.Name = "CmdSearchHisto"
        Me.CmdSearchHisto.Size = New System.Drawing.Size(130, 42)
        Me.CmdSearchHisto.TabIndex = 246
        Me.CmdSearchHisto.Text = "Recherche"
        Me.CmdSearchHisto.UseVisualStyleBackColor = False
        'Label54
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.Color.Black
        Me.Label54.Location = New System.Drawing.Point(16, 20)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(42, 21)
        Me.Label54.TabIndex = 192
        Me.Label54.Text = "Date"
        'MenuFiltre
        Me.MenuFiltre.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuF0, Me.MenuF1, Me.MenuF2, Me.MenuF3, Me.MenuF4, Me.MenuF5, Me.MenuF6})
        Me.MenuFiltre.Name = "MenuTRT"
        Me.MenuFiltre.Size = New System.Drawing.Size(139, 158)
        'MenuF0
        Me.MenuF0.Checked = True
        Me.MenuF0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuF0.Font = New System.Drawing.Font("Segoe UI", 9.749999!)
        Me.MenuF0.Name = "MenuF0"
        Me.MenuF0.Size = New System.Drawing.Size(138, 22)
        Me.MenuF0.Text = "Soin"
        'MenuF1
        Me.MenuF1.Checked = True
        Me.MenuF1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuF1.Font = New System.Drawing.Font("Segoe UI", 9.749999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuF1.Name = "MenuF1"
        Me.MenuF1.Size = New System.Drawing.Size(138, 22)
        Me.MenuF1.Text = "Prothèse"
        'MenuF2
        Me.MenuF2.Checked = True
        Me.MenuF2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuF2.Font = New System.Drawing.Font("Segoe UI", 9.749999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuF2.Name = "MenuF2"
        Me.MenuF2.Size = New System.Drawing.Size(138, 22)
        Me.MenuF2.Text = "Chirurgie"
        'MenuF3
        Me.MenuF3.Checked = True
        Me.MenuF3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuF3.Font = New System.Drawing.Font("Segoe UI", 9.749999!)
        Me.MenuF3.Name = "MenuF3"
        Me.MenuF3.Size = New System.Drawing.Size(138, 22)
        Me.MenuF3.Text = "ODF"
        'MenuF4
        Me.MenuF4.Checked = True
        Me.MenuF4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuF4.Font = New System.Drawing.Font("Segoe UI", 9.749999!)
        Me.MenuF4.Name = "MenuF4"
        Me.MenuF4.Size = New System.Drawing.Size(138, 22)
        Me.MenuF4.Text = "Radio"
        'MenuF5
        Me.MenuF5.Checked = True
        Me.MenuF5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuF5.Font = New System.Drawing.Font("Segoe UI", 9.749999!)
        Me.MenuF5.Name = "MenuF5"
        Me.MenuF5.Size = New System.Drawing.Size(138, 22)
        Me.MenuF5.Text = "Extra"
        'MenuF6
        Me.MenuF6.Checked = True
        Me.MenuF6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuF6.Name = "MenuF6"
        Me.MenuF6.Size = New System.Drawing.Size(138, 22)
        Me.MenuF6.Text = "Versement 0"
        'TabHisto
        Me.TabHisto.Controls.Add(Me.TAB1)
        Me.TabHisto.Controls.Add(Me.TAB2)
        Me.TabHisto.Controls.Add(Me.TAB3)
        Me.TabHisto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabHisto.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabHisto.ItemSize = New System.Drawing.Size(170, 26)
        Me.TabHisto.Location = New System.Drawing.Point(0, 0)
        Me.TabHisto.Name = "TabHisto"
        Me.TabHisto.SelectedIndex = 0
        Me.TabHisto.Size = New System.Drawing.Size(1356, 709)
        Me.TabHisto.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabHisto.TabIndex = 213
        'TAB1
        Me.TAB1.Controls.Add(Me.FlexHisto)
        Me.TAB1.Controls.Add(Me.PanelEx20)
        Me.TAB1.Location = New System.Drawing.Point(4, 30)
        Me.TAB1.Name = "TAB1"
        Me.TAB1.Padding = New System.Windows.Forms.Padding(3)
        Me.TAB1.Size = New System.Drawing.Size(1348, 675)
        Me.TAB1.TabIndex = 0
        Me.TAB1.Text = "Historique des soins"
        Me.TAB1.UseVisualStyleBackColor = True
        'TAB2
        Me.TAB2.Controls.Add(Me.FlexSuivPrt)
        Me.TAB2.Controls.Add(Me.PanelEx4)
        Me.TAB2.Location = New System.Drawing.Point(4, 30)
        Me.TAB2.Name = "TAB2"
        Me.TAB2.Padding = New System.Windows.Forms.Padding(3)
        Me.TAB2.Size = New System.Drawing.Size(1348, 675)
        Me.TAB2.TabIndex = 1
        Me.TAB2.Text = "Suivi de prothèses"
        Me.TAB2.UseVisualStyleBackColor = True
        'FlexSuivPrt
        Me.FlexSuivPrt.AllowBigSelection = False
        Me.FlexSuivPrt.AllowSelection = False
        Me.FlexSuivPrt.BackColor = System.Drawing.Color.White
        Me.FlexSuivPrt.BackColorAlternate = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.FlexSuivPrt.BackColorBkg = System.Drawing.Color.White
        Me.FlexSuivPrt.BackColorFixed = System.Drawing.Color.White
        Me.FlexSuivPrt.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FlexSuivPrt.ColumnInfo = "10,0,0,0,0,-1,Columns:"
        Me.FlexSuivPrt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexSuivPrt.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.FlexSuivPrt.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.SortShow
        Me.FlexSuivPrt.FixedCols = 0
        Me.FlexSuivPrt.Font = New System.Drawing.Font("Segoe UI", 9.749999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlexSuivPrt.GridColor = System.Drawing.Color.White
        Me.FlexSuivPrt.GridColorFixed = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.FlexSuivPrt.Location = New System.Drawing.Point(3, 227)
        Me.FlexSuivPrt.Name = "FlexSuivPrt"
        Me.FlexSuivPrt.NodeClosedPicture = Nothing
        Me.FlexSuivPrt.NodeOpenPicture = Nothing
        Me.FlexSuivPrt.OutlineCol = -1
        Me.FlexSuivPrt.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FlexSuivPrt.Size = New System.Drawing.Size(1342, 445)
        Me.FlexSuivPrt.StyleInfo = resources.GetString("FlexSuivPrt.StyleInfo")
        Me.FlexSuivPrt.TabIndex = 214
        Me.FlexSuivPrt.TreeColor = System.Drawing.Color.DarkGray
        'PanelEx4
        Me.PanelEx4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx4.Controls.Add(Me.PanelEx10)
        Me.PanelEx4.Controls.Add(Me.PanelEx9)
        Me.PanelEx4.Controls.Add(Me.TxtHPrt3)
        Me.PanelEx4.Controls.Add(Me.Label19)
        Me.PanelEx4.Controls.Add(Me.CmdFiltreSP)
        Me.PanelEx4.Controls.Add(Me.PanelEx5)
        Me.PanelEx4.Controls.Add(Me.PanelEx6)
        Me.PanelEx4.Controls.Add(Me.PanelEx7)
        Me.PanelEx4.Controls.Add(Me.TxtHPrt4)
        Me.PanelEx4.Controls.Add(Me.Label13)
        Me.PanelEx4.Controls.Add(Me.CmdHPrtExp)
        Me.PanelEx4.Controls.Add(Me.TxtHPrt2)
        Me.PanelEx4.Controls.Add(Me.CmdHPrtPrint)
        Me.PanelEx4.Controls.Add(Me.Label14)
        Me.PanelEx4.Controls.Add(Me.PanelEx8)
        Me.PanelEx4.Controls.Add(Me.TxtHPrt1)
        Me.PanelEx4.Controls.Add(Me.TxtHPrt0)
        Me.PanelEx4.Controls.Add(Me.Label17)
        Me.PanelEx4.Controls.Add(Me.CmdHPrtFind)
        Me.PanelEx4.Controls.Add(Me.Label18)
        Me.PanelEx4.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx4.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelEx4.Location = New System.Drawing.Point(3, 3)
        Me.PanelEx4.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx4.Name = "PanelEx4"
        Me.PanelEx4.Size = New System.Drawing.Size(1342, 224)
        Me.PanelEx4.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx4.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx4.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx4.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx4.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PanelEx4.Style.CornerDiameter = 20
        Me.PanelEx4.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx4.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx4.Style.GradientAngle = 90
        Me.PanelEx4.TabIndex = 213
        Me.PanelEx4.Text = " "
        'PanelEx10
        Me.PanelEx10.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx10.Controls.Add(Me.Panel10)
        Me.PanelEx10.Controls.Add(Me.Label10)
        Me.PanelEx10.Controls.Add(Me.TxtHPrt10)
        Me.PanelEx10.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx10.Location = New System.Drawing.Point(1010, 130)
        Me.PanelEx10.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx10.Name = "PanelEx10"
        Me.PanelEx10.Size = New System.Drawing.Size(260, 80)
        Me.PanelEx10.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx10.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx10.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx10.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx10.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx10.Style.CornerDiameter = 20
        Me.PanelEx10.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx10.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx10.Style.GradientAngle = 180
        Me.PanelEx10.TabIndex = 413
        Me.PanelEx10.Text = " "
        'Panel10
        Me.Panel10.BackColor = System.Drawing.Color.DarkGreen
        Me.Panel10.BackgroundImage = CType(resources.GetObject("Panel10.BackgroundImage"), System.Drawing.Image)
        Me.Panel10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel10.Location = New System.Drawing.Point(0, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(46, 80)
        Me.Panel10.TabIndex = 238
        'Label10
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.DarkGreen
        Me.Label10.Location = New System.Drawing.Point(52, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(118, 21)
        Me.Label10.TabIndex = 236
        Me.Label10.Text = "Total bénéfice"
        'TxtHPrt10
        Me.TxtHPrt10.AutoSize = True
        Me.TxtHPrt10.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHPrt10.ForeColor = System.Drawing.Color.Black
        Me.TxtHPrt10.Location = New System.Drawing.Point(52, 41)
        Me.TxtHPrt10.Name = "TxtHPrt10"
        Me.TxtHPrt10.Size = New System.Drawing.Size(23, 25)
        Me.TxtHPrt10.TabIndex = 240
        Me.TxtHPrt10.Text = "0"
        Me.TxtHPrt10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'PanelEx9
        Me.PanelEx9.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx9.Controls.Add(Me.Panel9)
        Me.PanelEx9.Controls.Add(Me.Label8)
        Me.PanelEx9.Controls.Add(Me.TxtHPrt9)
        Me.PanelEx9.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx9.Location = New System.Drawing.Point(727, 130)
        Me.PanelEx9.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx9.Name = "PanelEx9"
        Me.PanelEx9.Size = New System.Drawing.Size(260, 80)
        Me.PanelEx9.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx9.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx9.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx9.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx9.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx9.Style.CornerDiameter = 20
        Me.PanelEx9.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx9.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx9.Style.GradientAngle = 180
        Me.PanelEx9.TabIndex = 409
        Me.PanelEx9.Text = " "
        'Panel9
        Me.Panel9.BackColor = System.Drawing.Color.Black
        Me.Panel9.BackgroundImage = CType(resources.GetObject("Panel9.BackgroundImage"), System.Drawing.Image)
        Me.Panel9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(46, 80)
        Me.Panel9.TabIndex = 238
        'Label8
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(52, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(124, 21)
        Me.Label8.TabIndex = 236
        Me.Label8.Text = "Total coût labo"
        'TxtHPrt9
        Me.TxtHPrt9.AutoSize = True
        Me.TxtHPrt9.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHPrt9.ForeColor = System.Drawing.Color.Black
        Me.TxtHPrt9.Location = New System.Drawing.Point(52, 41)
        Me.TxtHPrt9.Name = "TxtHPrt9"
        Me.TxtHPrt9.Size = New System.Drawing.Size(23, 25)
        Me.TxtHPrt9.TabIndex = 240
        Me.TxtHPrt9.Text = "0"
        Me.TxtHPrt9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'TxtHPrt3
        Me.TxtHPrt3.BackColor = System.Drawing.Color.White
        Me.TxtHPrt3.Font = New System.Drawing.Font("Segoe UI", 11.25!)
        Me.TxtHPrt3.FormattingEnabled = True
        Me.TxtHPrt3.Location = New System.Drawing.Point(162, 92)
        Me.TxtHPrt3.Name = "TxtHPrt3"
        Me.TxtHPrt3.Size = New System.Drawing.Size(262, 28)
        Me.TxtHPrt3.TabIndex = 393
        'Label19
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(16, 94)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(87, 21)
        Me.Label19.TabIndex = 392
        Me.Label19.Text = "Prothèsiste"
        'CmdFiltreSP
        Me.CmdFiltreSP.BackgroundImage = CType(resources.GetObject("CmdFiltreSP.BackgroundImage"), System.Drawing.Image)
        Me.CmdFiltreSP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdFiltreSP.Location = New System.Drawing.Point(128, 127)
        Me.CmdFiltreSP.Name = "CmdFiltreSP"
        Me.CmdFiltreSP.Size = New System.Drawing.Size(28, 23)
        Me.CmdFiltreSP.TabIndex = 379
        Me.CmdFiltreSP.TabStop = False
        'PanelEx5
        Me.PanelEx5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx5.Controls.Add(Me.Panel5)
        Me.PanelEx5.Controls.Add(Me.Label3)
        Me.PanelEx5.Controls.Add(Me.TxtHPrt8)
        Me.PanelEx5.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx5.Location = New System.Drawing.Point(447, 130)
        Me.PanelEx5.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx5.Name = "PanelEx5"
        Me.PanelEx5.Size = New System.Drawing.Size(260, 80)
        Me.PanelEx5.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx5.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx5.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx5.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx5.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx5.Style.CornerDiameter = 20
        Me.PanelEx5.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx5.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx5.Style.GradientAngle = 180
        Me.PanelEx5.TabIndex = 366
        Me.PanelEx5.Text = " "
        'Panel5
        Me.Panel5.BackColor = System.Drawing.Color.DarkOrange
        Me.Panel5.BackgroundImage = CType(resources.GetObject("Panel5.BackgroundImage"), System.Drawing.Image)
        Me.Panel5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(46, 80)
        Me.Panel5.TabIndex = 238
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkOrange
        Me.Label3.Location = New System.Drawing.Point(52, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 21)
        Me.Label3.TabIndex = 236
        Me.Label3.Text = "Total reste"
        'TxtHPrt8
        Me.TxtHPrt8.AutoSize = True
        Me.TxtHPrt8.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHPrt8.ForeColor = System.Drawing.Color.Black
        Me.TxtHPrt8.Location = New System.Drawing.Point(52, 41)
        Me.TxtHPrt8.Name = "TxtHPrt8"
        Me.TxtHPrt8.Size = New System.Drawing.Size(23, 25)
        Me.TxtHPrt8.TabIndex = 240
        Me.TxtHPrt8.Text = "0"
        Me.TxtHPrt8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'PanelEx6
        Me.PanelEx6.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx6.Controls.Add(Me.Panel6)
        Me.PanelEx6.Controls.Add(Me.Label9)
        Me.PanelEx6.Controls.Add(Me.TxtHPrt7)
        Me.PanelEx6.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx6.Location = New System.Drawing.Point(1013, 20)
        Me.PanelEx6.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx6.Name = "PanelEx6"
        Me.PanelEx6.Size = New System.Drawing.Size(257, 80)
        Me.PanelEx6.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx6.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx6.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx6.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx6.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx6.Style.CornerDiameter = 20
        Me.PanelEx6.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx6.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx6.Style.GradientAngle = 180
        Me.PanelEx6.TabIndex = 362
        Me.PanelEx6.Text = " "
        'Panel6
        Me.Panel6.BackColor = System.Drawing.Color.LightSeaGreen
        Me.Panel6.BackgroundImage = CType(resources.GetObject("Panel6.BackgroundImage"), System.Drawing.Image)
        Me.Panel6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(46, 80)
        Me.Panel6.TabIndex = 238
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.LightSeaGreen
        Me.Label9.Location = New System.Drawing.Point(52, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(132, 21)
        Me.Label9.TabIndex = 236
        Me.Label9.Text = "Total versement"
        'TxtHPrt7
        Me.TxtHPrt7.AutoSize = True
        Me.TxtHPrt7.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHPrt7.ForeColor = System.Drawing.Color.Black
        Me.TxtHPrt7.Location = New System.Drawing.Point(52, 41)
        Me.TxtHPrt7.Name = "TxtHPrt7"
        Me.TxtHPrt7.Size = New System.Drawing.Size(23, 25)
        Me.TxtHPrt7.TabIndex = 238
        Me.TxtHPrt7.Text = "0"
        Me.TxtHPrt7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'PanelEx7
        Me.PanelEx7.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx7.Controls.Add(Me.Panel7)
        Me.PanelEx7.Controls.Add(Me.Label11)
        Me.PanelEx7.Controls.Add(Me.TxtHPrt6)
        Me.PanelEx7.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx7.Location = New System.Drawing.Point(727, 20)
        Me.PanelEx7.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx7.Name = "PanelEx7"
        Me.PanelEx7.Size = New System.Drawing.Size(260, 80)
        Me.PanelEx7.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx7.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx7.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx7.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx7.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx7.Style.CornerDiameter = 20
        Me.PanelEx7.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx7.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx7.Style.GradientAngle = 180
        Me.PanelEx7.TabIndex = 358
        Me.PanelEx7.Text = " "
        'Panel7
        Me.Panel7.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.Panel7.BackgroundImage = CType(resources.GetObject("Panel7.BackgroundImage"), System.Drawing.Image)
        Me.Panel7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(46, 80)
        Me.Panel7.TabIndex = 238
        'Label11
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.Label11.Location = New System.Drawing.Point(55, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(86, 21)
        Me.Label11.TabIndex = 236
        Me.Label11.Text = "Total coût"
        'TxtHPrt6
        Me.TxtHPrt6.AutoSize = True
        Me.TxtHPrt6.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHPrt6.ForeColor = System.Drawing.Color.Black
        Me.TxtHPrt6.Location = New System.Drawing.Point(55, 41)
        Me.TxtHPrt6.Name = "TxtHPrt6"
        Me.TxtHPrt6.Size = New System.Drawing.Size(23, 25)
        Me.TxtHPrt6.TabIndex = 237
        Me.TxtHPrt6.Text = "0"
        Me.TxtHPrt6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'TxtHPrt4
        Me.TxtHPrt4.BackColor = System.Drawing.Color.White
        Me.TxtHPrt4.Font = New System.Drawing.Font("Segoe UI", 11.25!)
        Me.TxtHPrt4.FormattingEnabled = True
        Me.TxtHPrt4.Items.AddRange(New Object() {"Admission"})
        Me.TxtHPrt4.Location = New System.Drawing.Point(162, 127)
        Me.TxtHPrt4.Name = "TxtHPrt4"
        Me.TxtHPrt4.Size = New System.Drawing.Size(262, 28)
        Me.TxtHPrt4.TabIndex = 253
        'Label13
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(16, 126)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(61, 21)
        Me.Label13.TabIndex = 252
        Me.Label13.Text = "Mot clé"
        'CmdHPrtExp
        Me.CmdHPrtExp.BackColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.CmdHPrtExp.Font = New System.Drawing.Font("Segoe UI", 11.25!)
        Me.CmdHPrtExp.ForeColor = System.Drawing.Color.White
        Me.CmdHPrtExp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CmdHPrtExp.Location = New System.Drawing.Point(293, 168)
        Me.CmdHPrtExp.Name = "CmdHPrtExp"
        Me.CmdHPrtExp.Size = New System.Drawing.Size(131, 42)
        Me.CmdHPrtExp.TabIndex = 251
        Me.CmdHPrtExp.Text = "Exporter"
        Me.CmdHPrtExp.UseVisualStyleBackColor = False
        'TxtHPrt2
        Me.TxtHPrt2.BackColor = System.Drawing.Color.White
        Me.TxtHPrt2.Font = New System.Drawing.Font("Segoe UI", 11.25!)
        Me.TxtHPrt2.FormattingEnabled = True
        Me.TxtHPrt2.Location = New System.Drawing.Point(162, 58)
        Me.TxtHPrt2.Name = "TxtHPrt2"
        Me.TxtHPrt2.Size = New System.Drawing.Size(262, 28)
        Me.TxtHPrt2.TabIndex = 251
        'CmdHPrtPrint
        Me.CmdHPrtPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.CmdHPrtPrint.Font = New System.Drawing.Font("Segoe UI", 11.25!)
        Me.CmdHPrtPrint.ForeColor = System.Drawing.Color.White
        Me.CmdHPrtPrint.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CmdHPrtPrint.Location = New System.Drawing.Point(156, 168)
        Me.CmdHPrtPrint.Name = "CmdHPrtPrint"
        Me.CmdHPrtPrint.Size = New System.Drawing.Size(131, 42)
        Me.CmdHPrtPrint.TabIndex = 250
        Me.CmdHPrtPrint.Text = "Imprimer"
        Me.CmdHPrtPrint.UseVisualStyleBackColor = False
        'Label14
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(280, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(27, 21)
        Me.Label14.TabIndex = 193
        Me.Label14.Text = "au"
        'PanelEx8
        Me.PanelEx8.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx8.Controls.Add(Me.TxtHPrt11)
        Me.PanelEx8.Controls.Add(Me.Panel8)
        Me.PanelEx8.Controls.Add(Me.Label15)
        Me.PanelEx8.Controls.Add(Me.TxtHPrt5)
        Me.PanelEx8.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx8.Location = New System.Drawing.Point(447, 20)
        Me.PanelEx8.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx8.Name = "PanelEx8"
        Me.PanelEx8.Size = New System.Drawing.Size(260, 80)
        Me.PanelEx8.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx8.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx8.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx8.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx8.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx8.Style.CornerDiameter = 20
        Me.PanelEx8.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx8.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx8.Style.GradientAngle = 180
        Me.PanelEx8.TabIndex = 351
        Me.PanelEx8.Text = " "
        'TxtHPrt11
        Me.TxtHPrt11.AutoSize = True
        Me.TxtHPrt11.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHPrt11.ForeColor = System.Drawing.Color.Black
        Me.TxtHPrt11.Location = New System.Drawing.Point(55, 57)
        Me.TxtHPrt11.Name = "TxtHPrt11"
        Me.TxtHPrt11.Size = New System.Drawing.Size(19, 21)
        Me.TxtHPrt11.TabIndex = 239
        Me.TxtHPrt11.Text = "0"
        Me.TxtHPrt11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Panel8
        Me.Panel8.BackColor = System.Drawing.Color.SteelBlue
        Me.Panel8.BackgroundImage = CType(resources.GetObject("Panel8.BackgroundImage"), System.Drawing.Image)
        Me.Panel8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(46, 80)
        Me.Panel8.TabIndex = 238
        'Label15
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label15.Location = New System.Drawing.Point(55, 8)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(140, 21)
        Me.Label15.TabIndex = 236
        Me.Label15.Text = "Résultats trouvés"
        'TxtHPrt5
        Me.TxtHPrt5.AutoSize = True
        Me.TxtHPrt5.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHPrt5.ForeColor = System.Drawing.Color.Black
        Me.TxtHPrt5.Location = New System.Drawing.Point(55, 32)
        Me.TxtHPrt5.Name = "TxtHPrt5"
        Me.TxtHPrt5.Size = New System.Drawing.Size(23, 25)
        Me.TxtHPrt5.TabIndex = 237
        Me.TxtHPrt5.Text = "0"
        Me.TxtHPrt5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'TxtHPrt1
        Me.TxtHPrt1.CustomFormat = ""
        Me.TxtHPrt1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHPrt1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtHPrt1.Location = New System.Drawing.Point(312, 20)
        Me.TxtHPrt1.Name = "TxtHPrt1"
        Me.TxtHPrt1.Size = New System.Drawing.Size(112, 29)
        Me.TxtHPrt1.TabIndex = 248
        'TxtHPrt0
        Me.TxtHPrt0.CustomFormat = ""
        Me.TxtHPrt0.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHPrt0.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtHPrt0.Location = New System.Drawing.Point(162, 20)
        Me.TxtHPrt0.Name = "TxtHPrt0"
        Me.TxtHPrt0.Size = New System.Drawing.Size(112, 29)
        Me.TxtHPrt0.TabIndex = 247
        'Label17
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(16, 60)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(69, 21)
        Me.Label17.TabIndex = 194
        Me.Label17.Text = "Médecin"
        'CmdHPrtFind
        Me.CmdHPrtFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.CmdHPrtFind.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdHPrtFind.ForeColor = System.Drawing.Color.White
        Me.CmdHPrtFind.Location = New System.Drawing.Point(20, 168)
        Me.CmdHPrtFind.Name = "CmdHPrtFind"
        Me.CmdHPrtFind.Size = New System.Drawing.Size(130, 42)
        Me.CmdHPrtFind.TabIndex = 246
        Me.CmdHPrtFind.Text = "Recherche"
        Me.CmdHPrtFind.UseVisualStyleBackColor = False
        'Label18
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(16, 20)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(42, 21)
        Me.Label18.TabIndex = 192
        Me.Label18.Text = "Date"
        'TAB3
        Me.TAB3.Controls.Add(Me.FlexCRD)
        Me.TAB3.Controls.Add(Me.PanelEx11)
        Me.TAB3.Location = New System.Drawing.Point(4, 30)
        Me.TAB3.Name = "TAB3"
        Me.TAB3.Padding = New System.Windows.Forms.Padding(3)
        Me.TAB3.Size = New System.Drawing.Size(1348, 675)
        Me.TAB3.TabIndex = 2
        Me.TAB3.Text = "Soins impayés"
        Me.TAB3.UseVisualStyleBackColor = True
        'FlexCRD
        Me.FlexCRD.AllowBigSelection = False
        Me.FlexCRD.AllowSelection = False
        Me.FlexCRD.BackColor = System.Drawing.Color.White
        Me.FlexCRD.BackColorAlternate = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.FlexCRD.BackColorBkg = System.Drawing.Color.White
        Me.FlexCRD.BackColorFixed = System.Drawing.Color.White
        Me.FlexCRD.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.FlexCRD.ColumnInfo = "10,0,0,0,0,-1,Columns:"
        Me.FlexCRD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexCRD.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.FlexCRD.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.SortShow
        Me.FlexCRD.FixedCols = 0
        Me.FlexCRD.Font = New System.Drawing.Font("Segoe UI", 9.749999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlexCRD.GridColor = System.Drawing.Color.White
        Me.FlexCRD.GridColorFixed = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.FlexCRD.Location = New System.Drawing.Point(3, 213)
        Me.FlexCRD.Name = "FlexCRD"
        Me.FlexCRD.NodeClosedPicture = Nothing
        Me.FlexCRD.NodeOpenPicture = Nothing
        Me.FlexCRD.OutlineCol = -1
        Me.FlexCRD.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FlexCRD.Size = New System.Drawing.Size(1342, 459)
        Me.FlexCRD.StyleInfo = resources.GetString("FlexCRD.StyleInfo")
        Me.FlexCRD.TabIndex = 215
        Me.FlexCRD.TreeColor = System.Drawing.Color.DarkGray
        'PanelEx11
        Me.PanelEx11.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx11.Controls.Add(Me.CmdFiltreIMP)
        Me.PanelEx11.Controls.Add(Me.PanelEx12)
        Me.PanelEx11.Controls.Add(Me.PanelEx13)
        Me.PanelEx11.Controls.Add(Me.PanelEx14)
        Me.PanelEx11.Controls.Add(Me.TxtCdr3)
        Me.PanelEx11.Controls.Add(Me.Label24)
        Me.PanelEx11.Controls.Add(Me.CmdImpExp)
        Me.PanelEx11.Controls.Add(Me.TxtCdr2)
        Me.PanelEx11.Controls.Add(Me.CmdImpPrint)
        Me.PanelEx11.Controls.Add(Me.Label25)
        Me.PanelEx11.Controls.Add(Me.PanelEx15)
        Me.PanelEx11.Controls.Add(Me.TxtCdr1)
        Me.PanelEx11.Controls.Add(Me.TxtCdr0)
        Me.PanelEx11.Controls.Add(Me.Label28)
        Me.PanelEx11.Controls.Add(Me.CmdImpFind)
        Me.PanelEx11.Controls.Add(Me.Label29)
        Me.PanelEx11.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx11.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelEx11.Location = New System.Drawing.Point(3, 3)
        Me.PanelEx11.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx11.Name = "PanelEx11"
        Me.PanelEx11.Size = New System.Drawing.Size(1342, 210)
        Me.PanelEx11.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx11.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx11.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx11.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx11.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PanelEx11.Style.CornerDiameter = 20
        Me.PanelEx11.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx11.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx11.Style.GradientAngle = 90
        Me.PanelEx11.TabIndex = 213
        Me.PanelEx11.Text = " "
        'CmdFiltreIMP
        Me.CmdFiltreIMP.BackgroundImage = CType(resources.GetObject("CmdFiltreIMP.BackgroundImage"), System.Drawing.Image)
        Me.CmdFiltreIMP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdFiltreIMP.Location = New System.Drawing.Point(128, 95)
        Me.CmdFiltreIMP.Name = "CmdFiltreIMP"
        Me.CmdFiltreIMP.Size = New System.Drawing.Size(28, 26)
        Me.CmdFiltreIMP.TabIndex = 379
        Me.CmdFiltreIMP.TabStop = False
        'PanelEx12
        Me.PanelEx12.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx12.Controls.Add(Me.Panel11)
        Me.PanelEx12.Controls.Add(Me.Label12)
        Me.PanelEx12.Controls.Add(Me.TxtCdr7)
        Me.PanelEx12.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx12.Location = New System.Drawing.Point(447, 118)
        Me.PanelEx12.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx12.Name = "PanelEx12"
        Me.PanelEx12.Size = New System.Drawing.Size(260, 80)
        Me.PanelEx12.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx12.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx12.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx12.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx12.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx12.Style.CornerDiameter = 20
        Me.PanelEx12.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx12.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx12.Style.GradientAngle = 180
        Me.PanelEx12.TabIndex = 366
        Me.PanelEx12.Text = " "
        'Panel11
        Me.Panel11.BackColor = System.Drawing.Color.DarkOrange
        Me.Panel11.BackgroundImage = CType(resources.GetObject("Panel11.BackgroundImage"), System.Drawing.Image)
        Me.Panel11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel11.Location = New System.Drawing.Point(0, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(46, 80)
        Me.Panel11.TabIndex = 238
        'Label12
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.DarkOrange
        Me.Label12.Location = New System.Drawing.Point(52, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(135, 21)
        Me.Label12.TabIndex = 236
        Me.Label12.Text = "Part du médecin"
        'TxtCdr7
        Me.TxtCdr7.AutoSize = True
        Me.TxtCdr7.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCdr7.ForeColor = System.Drawing.Color.Black
        Me.TxtCdr7.Location = New System.Drawing.Point(52, 41)
        Me.TxtCdr7.Name = "TxtCdr7"
        Me.TxtCdr7.Size = New System.Drawing.Size(23, 25)
        Me.TxtCdr7.TabIndex = 240
        Me.TxtCdr7.Text = "0"
        Me.TxtCdr7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'PanelEx13
        Me.PanelEx13.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx13.Controls.Add(Me.Panel12)
        Me.PanelEx13.Controls.Add(Me.Label20)
        Me.PanelEx13.Controls.Add(Me.TxtCdr6)
        Me.PanelEx13.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx13.Location = New System.Drawing.Point(969, 20)
        Me.PanelEx13.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx13.Name = "PanelEx13"
        Me.PanelEx13.Size = New System.Drawing.Size(217, 80)
        Me.PanelEx13.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx13.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx13.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx13.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx13.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx13.Style.CornerDiameter = 20
        Me.PanelEx13.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx13.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx13.Style.GradientAngle = 180
        Me.PanelEx13.TabIndex = 362
        Me.PanelEx13.Text = " "
        'Panel12
        Me.Panel12.BackColor = System.Drawing.Color.LightSeaGreen
        Me.Panel12.BackgroundImage = CType(resources.GetObject("Panel12.BackgroundImage"), System.Drawing.Image)
        Me.Panel12.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel12.Location = New System.Drawing.Point(0, 0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(46, 80)
        Me.Panel12.TabIndex = 238
        'Label20
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.LightSeaGreen
        Me.Label20.Location = New System.Drawing.Point(52, 8)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(110, 21)
        Me.Label20.TabIndex = 236
        Me.Label20.Text = "Reste négatif"
        'TxtCdr6
        Me.TxtCdr6.AutoSize = True
        Me.TxtCdr6.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCdr6.ForeColor = System.Drawing.Color.Black
        Me.TxtCdr6.Location = New System.Drawing.Point(52, 36)
        Me.TxtCdr6.Name = "TxtCdr6"
        Me.TxtCdr6.Size = New System.Drawing.Size(23, 25)
        Me.TxtCdr6.TabIndex = 238
        Me.TxtCdr6.Text = "0"
        Me.TxtCdr6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'PanelEx14
        Me.PanelEx14.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx14.Controls.Add(Me.Panel13)
        Me.PanelEx14.Controls.Add(Me.Label22)
        Me.PanelEx14.Controls.Add(Me.TxtCdr5)
        Me.PanelEx14.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx14.Location = New System.Drawing.Point(727, 20)
        Me.PanelEx14.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx14.Name = "PanelEx14"
        Me.PanelEx14.Size = New System.Drawing.Size(217, 80)
        Me.PanelEx14.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx14.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx14.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx14.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx14.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx14.Style.CornerDiameter = 20
        Me.PanelEx14.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx14.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx14.Style.GradientAngle = 180
        Me.PanelEx14.TabIndex = 358
        Me.PanelEx14.Text = " "
        'Panel13
        Me.Panel13.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.Panel13.BackgroundImage = CType(resources.GetObject("Panel13.BackgroundImage"), System.Drawing.Image)
        Me.Panel13.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel13.Location = New System.Drawing.Point(0, 0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(46, 80)
        Me.Panel13.TabIndex = 238
        'Label22
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.Label22.Location = New System.Drawing.Point(55, 8)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(116, 21)
        Me.Label22.TabIndex = 236
        Me.Label22.Text = "Total impayés"
        'TxtCdr5
        Me.TxtCdr5.AutoSize = True
        Me.TxtCdr5.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCdr5.ForeColor = System.Drawing.Color.Black
        Me.TxtCdr5.Location = New System.Drawing.Point(55, 40)
        Me.TxtCdr5.Name = "TxtCdr5"
        Me.TxtCdr5.Size = New System.Drawing.Size(23, 25)
        Me.TxtCdr5.TabIndex = 237
        Me.TxtCdr5.Text = "0"
        Me.TxtCdr5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'TxtCdr3
        Me.TxtCdr3.BackColor = System.Drawing.Color.White
        Me.TxtCdr3.Font = New System.Drawing.Font("Segoe UI", 11.25!)
        Me.TxtCdr3.FormattingEnabled = True
        Me.TxtCdr3.Items.AddRange(New Object() {"Admission"})
        Me.TxtCdr3.Location = New System.Drawing.Point(162, 95)
        Me.TxtCdr3.Name = "TxtCdr3"
        Me.TxtCdr3.Size = New System.Drawing.Size(262, 28)
        Me.TxtCdr3.TabIndex = 253
        'Label24
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(16, 97)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(61, 21)
        Me.Label24.TabIndex = 252
        Me.Label24.Text = "Mot clé"
        'CmdImpExp
        Me.CmdImpExp.BackColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.CmdImpExp.Font = New System.Drawing.Font("Segoe UI", 11.25!)
        Me.CmdImpExp.ForeColor = System.Drawing.Color.White
        Me.CmdImpExp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CmdImpExp.Location = New System.Drawing.Point(293, 156)
        Me.CmdImpExp.Name = "CmdImpExp"
        Me.CmdImpExp.Size = New System.Drawing.Size(131, 42)
        Me.CmdImpExp.TabIndex = 251
        Me.CmdImpExp.Text = "Exporter"
        Me.CmdImpExp.UseVisualStyleBackColor = False
        'TxtCdr2
        Me.TxtCdr2.BackColor = System.Drawing.Color.White
        Me.TxtCdr2.Font = New System.Drawing.Font("Segoe UI", 11.25!)
        Me.TxtCdr2.FormattingEnabled = True
        Me.TxtCdr2.Location = New System.Drawing.Point(162, 58)
        Me.TxtCdr2.Name = "TxtCdr2"
        Me.TxtCdr2.Size = New System.Drawing.Size(262, 28)
        Me.TxtCdr2.TabIndex = 251
        'CmdImpPrint
        Me.CmdImpPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.CmdImpPrint.Font = New System.Drawing.Font("Segoe UI", 11.25!)
        Me.CmdImpPrint.ForeColor = System.Drawing.Color.White
        Me.CmdImpPrint.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CmdImpPrint.Location = New System.Drawing.Point(156, 156)
        Me.CmdImpPrint.Name = "CmdImpPrint"
        Me.CmdImpPrint.Size = New System.Drawing.Size(131, 42)
        Me.CmdImpPrint.TabIndex = 250
        Me.CmdImpPrint.Text = "Imprimer"
        Me.CmdImpPrint.UseVisualStyleBackColor = False
        'Label25
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(280, 20)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(27, 21)
        Me.Label25.TabIndex = 193
        Me.Label25.Text = "au"
        'PanelEx15
        Me.PanelEx15.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx15.Controls.Add(Me.Panel14)
        Me.PanelEx15.Controls.Add(Me.Label26)
        Me.PanelEx15.Controls.Add(Me.TxtCdr4)
        Me.PanelEx15.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx15.Location = New System.Drawing.Point(447, 20)
        Me.PanelEx15.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx15.Name = "PanelEx15"
        Me.PanelEx15.Size = New System.Drawing.Size(260, 80)
        Me.PanelEx15.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx15.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx15.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx15.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx15.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx15.Style.CornerDiameter = 20
        Me.PanelEx15.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx15.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx15.Style.GradientAngle = 180
        Me.PanelEx15.TabIndex = 351
        Me.PanelEx15.Text = " "
        'Panel14
        Me.Panel14.BackColor = System.Drawing.Color.SteelBlue
        Me.Panel14.BackgroundImage = CType(resources.GetObject("Panel14.BackgroundImage"), System.Drawing.Image)
        Me.Panel14.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel14.Location = New System.Drawing.Point(0, 0)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(46, 80)
        Me.Panel14.TabIndex = 238
        'Label26
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label26.Location = New System.Drawing.Point(55, 8)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(140, 21)
        Me.Label26.TabIndex = 236
        Me.Label26.Text = "Résultats trouvés"
        'TxtCdr4
        Me.TxtCdr4.AutoSize = True
        Me.TxtCdr4.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCdr4.ForeColor = System.Drawing.Color.Black
        Me.TxtCdr4.Location = New System.Drawing.Point(55, 41)
        Me.TxtCdr4.Name = "TxtCdr4"
        Me.TxtCdr4.Size = New System.Drawing.Size(23, 25)
        Me.TxtCdr4.TabIndex = 237
        Me.TxtCdr4.Text = "0"
        Me.TxtCdr4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'TxtCdr1
        Me.TxtCdr1.CustomFormat = ""
        Me.TxtCdr1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCdr1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtCdr1.Location = New System.Drawing.Point(312, 20)
        Me.TxtCdr1.Name = "TxtCdr1"
        Me.TxtCdr1.Size = New System.Drawing.Size(112, 29)
        Me.TxtCdr1.TabIndex = 248
        'TxtCdr0
        Me.TxtCdr0.CustomFormat = ""
        Me.TxtCdr0.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCdr0.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtCdr0.Location = New System.Drawing.Point(162, 20)
        Me.TxtCdr0.Name = "TxtCdr0"
        Me.TxtCdr0.Size = New System.Drawing.Size(112, 29)
        Me.TxtCdr0.TabIndex = 247
        'Label28
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(16, 60)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(69, 21)
        Me.Label28.TabIndex = 194
        Me.Label28.Text = "Médecin"
        'CmdImpFind
        Me.CmdImpFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.CmdImpFind.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdImpFind.ForeColor = System.Drawing.Color.White
        Me.CmdImpFind.Location = New System.Drawing.Point(20, 156)
        Me.CmdImpFind.Name = "CmdImpFind"
        Me.CmdImpFind.Size = New System.Drawing.Size(130, 42)
        Me.CmdImpFind.TabIndex = 246
        Me.CmdImpFind.Text = "Recherche"
        Me.CmdImpFind.UseVisualStyleBackColor = False
        'Label29
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(16, 20)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(42, 21)
        Me.Label29.TabIndex = 192
        Me.Label29.Text = "Date"
        'FrmHisto
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1356, 709)
        Me.Controls.Add(Me.TabHisto)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmHisto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FENNEDEX Free - Historique"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.FlexHisto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx20.ResumeLayout(False)
        Me.PanelEx20.PerformLayout()
        CType(Me.CmdDtMonth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx16.ResumeLayout(False)
        Me.PanelEx16.PerformLayout()
        CType(Me.CmdFiltreH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx3.ResumeLayout(False)
        Me.PanelEx3.PerformLayout()
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx2.PerformLayout()
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx1.PerformLayout()
        Me.PanelEx23.ResumeLayout(False)
        Me.PanelEx23.PerformLayout()
        Me.MenuFiltre.ResumeLayout(False)
        Me.TabHisto.ResumeLayout(False)
        Me.TAB1.ResumeLayout(False)
        Me.TAB2.ResumeLayout(False)
        CType(Me.FlexSuivPrt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx4.ResumeLayout(False)
        Me.PanelEx4.PerformLayout()
        Me.PanelEx10.ResumeLayout(False)
        Me.PanelEx10.PerformLayout()
        Me.PanelEx9.ResumeLayout(False)
        Me.PanelEx9.PerformLayout()
        CType(Me.CmdFiltreSP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx5.ResumeLayout(False)
        Me.PanelEx5.PerformLayout()
        Me.PanelEx6.ResumeLayout(False)
        Me.PanelEx6.PerformLayout()
        Me.PanelEx7.ResumeLayout(False)
        Me.PanelEx7.PerformLayout()
        Me.PanelEx8.ResumeLayout(False)
        Me.PanelEx8.PerformLayout()
        Me.TAB3.ResumeLayout(False)
        CType(Me.FlexCRD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx11.ResumeLayout(False)
        Me.PanelEx11.PerformLayout()
        CType(Me.CmdFiltreIMP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx12.ResumeLayout(False)
        Me.PanelEx12.PerformLayout()
        Me.PanelEx13.ResumeLayout(False)
        Me.PanelEx13.PerformLayout()
        Me.PanelEx14.ResumeLayout(False)
        Me.PanelEx14.PerformLayout()
        Me.PanelEx15.ResumeLayout(False)
        Me.PanelEx15.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
