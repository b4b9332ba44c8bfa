<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.TimerCall = New System.Windows.Forms.Timer(Me.components)
        Me.TimeLabo = New System.Windows.Forms.Timer(Me.components)
        Me.TTLRDV = New System.Windows.Forms.Label()
        Me.lblPharm = New System.Windows.Forms.Label()
        Me.TitleHR = New System.Windows.Forms.Label()
        Me.lblCFG = New System.Windows.Forms.Label()
        Me.TTLFC = New System.Windows.Forms.Label()
        Me.TTLFrmPat = New System.Windows.Forms.Label()
        Me.PicFrmPat = New DevComponents.DotNetBar.PanelEx()
        Me.CmdPat1 = New DevComponents.DotNetBar.PanelEx()
        Me.InfoFrmPat = New System.Windows.Forms.Label()
        Me.CmdRDV1 = New DevComponents.DotNetBar.PanelEx()
        Me.InfoRDV = New System.Windows.Forms.Label()
        Me.picFrmRDV = New DevComponents.DotNetBar.PanelEx()
        Me.CmdPharm1 = New DevComponents.DotNetBar.PanelEx()
        Me.InfoPharm = New System.Windows.Forms.Label()
        Me.Ipharm = New DevComponents.DotNetBar.PanelEx()
        Me.CmdHR1 = New DevComponents.DotNetBar.PanelEx()
        Me.InfoHR = New System.Windows.Forms.Label()
        Me.PicHR = New DevComponents.DotNetBar.PanelEx()
        Me.CmdCfg1 = New DevComponents.DotNetBar.PanelEx()
        Me.InfoCFG = New System.Windows.Forms.Label()
        Me.PicCFG = New DevComponents.DotNetBar.PanelEx()
        Me.CmdFC1 = New DevComponents.DotNetBar.PanelEx()
        Me.InfosFC = New System.Windows.Forms.Label()
        Me.PicFC = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.LblInfo33 = New System.Windows.Forms.Label()
        Me.LblInfo22 = New System.Windows.Forms.Label()
        Me.LblInfo11 = New System.Windows.Forms.Label()
        Me.LblInfo00 = New System.Windows.Forms.Label()
        Me.LblInfo3 = New System.Windows.Forms.Label()
        Me.LblInfo2 = New System.Windows.Forms.Label()
        Me.LblInfo1 = New System.Windows.Forms.Label()
        Me.LblInfo0 = New System.Windows.Forms.Label()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.LblUser = New System.Windows.Forms.Label()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.PanelEx6 = New DevComponents.DotNetBar.PanelEx()
        Me.CmdOff = New System.Windows.Forms.PictureBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.LblCitation = New System.Windows.Forms.Label()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.MenuCFG = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuCFGActiveShared = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmdPat1.SuspendLayout()
        Me.CmdRDV1.SuspendLayout()
        Me.CmdPharm1.SuspendLayout()
        Me.CmdHR1.SuspendLayout()
        Me.CmdCfg1.SuspendLayout()
        Me.CmdFC1.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx2.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx4.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx6.SuspendLayout()
        CType(Me.CmdOff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuCFG.SuspendLayout()
        Me.SuspendLayout()
        '
        'TimerCall
        '
        Me.TimerCall.Interval = 2000
        '
        'TimeLabo
        '
        Me.TimeLabo.Interval = 2000
        '
        'TTLRDV
        '
        Me.TTLRDV.BackColor = System.Drawing.Color.Transparent
        Me.TTLRDV.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TTLRDV.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold)
        Me.TTLRDV.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.TTLRDV.Location = New System.Drawing.Point(8, 95)
        Me.TTLRDV.Name = "TTLRDV"
        Me.TTLRDV.Size = New System.Drawing.Size(101, 26)
        Me.TTLRDV.TabIndex = 37
        Me.TTLRDV.Text = "RDV"
        '
        'lblPharm
        '
        Me.lblPharm.BackColor = System.Drawing.Color.Transparent
        Me.lblPharm.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPharm.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblPharm.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblPharm.Location = New System.Drawing.Point(12, 94)
        Me.lblPharm.Name = "lblPharm"
        Me.lblPharm.Size = New System.Drawing.Size(104, 26)
        Me.lblPharm.TabIndex = 42
        Me.lblPharm.Text = "Pharmacie"
        '
        'TitleHR
        '
        Me.TitleHR.BackColor = System.Drawing.Color.Transparent
        Me.TitleHR.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TitleHR.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold)
        Me.TitleHR.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.TitleHR.Location = New System.Drawing.Point(8, 89)
        Me.TitleHR.Name = "TitleHR"
        Me.TitleHR.Size = New System.Drawing.Size(104, 26)
        Me.TitleHR.TabIndex = 33
        Me.TitleHR.Text = "HR"
        '
        'lblCFG
        '
        Me.lblCFG.AutoSize = True
        Me.lblCFG.BackColor = System.Drawing.Color.Transparent
        Me.lblCFG.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCFG.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblCFG.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblCFG.Location = New System.Drawing.Point(8, 88)
        Me.lblCFG.Name = "lblCFG"
        Me.lblCFG.Size = New System.Drawing.Size(138, 25)
        Me.lblCFG.TabIndex = 39
        Me.lblCFG.Text = "Configuration"
        '
        'TTLFC
        '
        Me.TTLFC.BackColor = System.Drawing.Color.Transparent
        Me.TTLFC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TTLFC.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold)
        Me.TTLFC.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.TTLFC.Location = New System.Drawing.Point(8, 87)
        Me.TTLFC.Name = "TTLFC"
        Me.TTLFC.Size = New System.Drawing.Size(104, 26)
        Me.TTLFC.TabIndex = 38
        Me.TTLFC.Text = "Finances"
        '
        'TTLFrmPat
        '
        Me.TTLFrmPat.BackColor = System.Drawing.Color.Transparent
        Me.TTLFrmPat.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TTLFrmPat.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TTLFrmPat.Location = New System.Drawing.Point(8, 94)
        Me.TTLFrmPat.Name = "TTLFrmPat"
        Me.TTLFrmPat.Size = New System.Drawing.Size(78, 26)
        Me.TTLFrmPat.TabIndex = 32
        Me.TTLFrmPat.Text = "Patient"
        '
        'PicFrmPat
        '
        Me.PicFrmPat.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
        Me.PicFrmPat.DisabledBackColor = System.Drawing.Color.Empty
        Me.PicFrmPat.Dock = System.Windows.Forms.DockStyle.Top
        Me.PicFrmPat.Location = New System.Drawing.Point(0, 0)
        Me.PicFrmPat.Margin = New System.Windows.Forms.Padding(20, 0, 0, 20)
        Me.PicFrmPat.Name = "PicFrmPat"
        Me.PicFrmPat.Padding = New System.Windows.Forms.Padding(5)
        Me.PicFrmPat.Size = New System.Drawing.Size(200, 91)
        Me.PicFrmPat.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PicFrmPat.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PicFrmPat.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PicFrmPat.Style.BackgroundImage = CType(resources.GetObject("PicFrmPat.Style.BackgroundImage"), System.Drawing.Image)
        Me.PicFrmPat.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.PicFrmPat.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PicFrmPat.Style.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.PicFrmPat.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.None
        Me.PicFrmPat.Style.BorderWidth = 10
        Me.PicFrmPat.Style.CornerDiameter = 20
        Me.PicFrmPat.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PicFrmPat.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PicFrmPat.TabIndex = 256
        Me.PicFrmPat.Text = " "
        '
        'CmdPat1
        '
        Me.CmdPat1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
        Me.CmdPat1.Controls.Add(Me.InfoFrmPat)
        Me.CmdPat1.Controls.Add(Me.PicFrmPat)
        Me.CmdPat1.Controls.Add(Me.TTLFrmPat)
        Me.CmdPat1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdPat1.DisabledBackColor = System.Drawing.Color.Empty
        Me.CmdPat1.Location = New System.Drawing.Point(468, 104)
        Me.CmdPat1.Margin = New System.Windows.Forms.Padding(20, 0, 0, 20)
        Me.CmdPat1.Name = "CmdPat1"
        Me.CmdPat1.Size = New System.Drawing.Size(200, 189)
        Me.CmdPat1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.CmdPat1.Style.BackColor1.Color = System.Drawing.Color.White
        Me.CmdPat1.Style.BackColor2.Color = System.Drawing.Color.White
        Me.CmdPat1.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.CmdPat1.Style.BorderColor.Color = System.Drawing.Color.White
        Me.CmdPat1.Style.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.CmdPat1.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.None
        Me.CmdPat1.Style.BorderWidth = 10
        Me.CmdPat1.Style.CornerDiameter = 40
        Me.CmdPat1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.CmdPat1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.CmdPat1.TabIndex = 260
        Me.CmdPat1.Text = " "
        '
        'InfoFrmPat
        '
        Me.InfoFrmPat.BackColor = System.Drawing.Color.Transparent
        Me.InfoFrmPat.Cursor = System.Windows.Forms.Cursors.Hand
        Me.InfoFrmPat.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoFrmPat.Location = New System.Drawing.Point(8, 119)
        Me.InfoFrmPat.Name = "InfoFrmPat"
        Me.InfoFrmPat.Size = New System.Drawing.Size(182, 69)
        Me.InfoFrmPat.TabIndex = 310
        Me.InfoFrmPat.Text = "Gestion des patients et dossiers médicaux"
        '
        'CmdRDV1
        '
        Me.CmdRDV1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
        Me.CmdRDV1.Controls.Add(Me.InfoRDV)
        Me.CmdRDV1.Controls.Add(Me.picFrmRDV)
        Me.CmdRDV1.Controls.Add(Me.TTLRDV)
        Me.CmdRDV1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdRDV1.DisabledBackColor = System.Drawing.Color.Empty
        Me.CmdRDV1.Location = New System.Drawing.Point(681, 103)
        Me.CmdRDV1.Margin = New System.Windows.Forms.Padding(20, 0, 0, 20)
        Me.CmdRDV1.Name = "CmdRDV1"
        Me.CmdRDV1.Size = New System.Drawing.Size(200, 189)
        Me.CmdRDV1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.CmdRDV1.Style.BackColor1.Color = System.Drawing.Color.White
        Me.CmdRDV1.Style.BackColor2.Color = System.Drawing.Color.White
        Me.CmdRDV1.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.CmdRDV1.Style.BorderColor.Color = System.Drawing.Color.White
        Me.CmdRDV1.Style.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.CmdRDV1.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.None
        Me.CmdRDV1.Style.BorderWidth = 10
        Me.CmdRDV1.Style.CornerDiameter = 40
        Me.CmdRDV1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.CmdRDV1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.CmdRDV1.TabIndex = 302
        Me.CmdRDV1.Text = " "
        '
        'InfoRDV
        '
        Me.InfoRDV.BackColor = System.Drawing.Color.Transparent
        Me.InfoRDV.Cursor = System.Windows.Forms.Cursors.Hand
        Me.InfoRDV.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoRDV.Location = New System.Drawing.Point(9, 121)
        Me.InfoRDV.Name = "InfoRDV"
        Me.InfoRDV.Size = New System.Drawing.Size(182, 69)
        Me.InfoRDV.TabIndex = 311
        Me.InfoRDV.Text = "Gérer les rendez-vous et les planning"
        '
        'picFrmRDV
        '
        Me.picFrmRDV.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
        Me.picFrmRDV.DisabledBackColor = System.Drawing.Color.Empty
        Me.picFrmRDV.Dock = System.Windows.Forms.DockStyle.Top
        Me.picFrmRDV.Location = New System.Drawing.Point(0, 0)
        Me.picFrmRDV.Margin = New System.Windows.Forms.Padding(20, 0, 0, 20)
        Me.picFrmRDV.Name = "picFrmRDV"
        Me.picFrmRDV.Padding = New System.Windows.Forms.Padding(5)
        Me.picFrmRDV.Size = New System.Drawing.Size(200, 91)
        Me.picFrmRDV.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.picFrmRDV.Style.BackColor1.Color = System.Drawing.Color.White
        Me.picFrmRDV.Style.BackColor2.Color = System.Drawing.Color.White
        Me.picFrmRDV.Style.BackgroundImage = CType(resources.GetObject("picFrmRDV.Style.BackgroundImage"), System.Drawing.Image)
        Me.picFrmRDV.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.picFrmRDV.Style.BorderColor.Color = System.Drawing.Color.White
        Me.picFrmRDV.Style.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.picFrmRDV.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.None
        Me.picFrmRDV.Style.BorderWidth = 10
        Me.picFrmRDV.Style.CornerDiameter = 20
        Me.picFrmRDV.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.picFrmRDV.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.picFrmRDV.TabIndex = 256
        Me.picFrmRDV.Text = " "
        '
        'CmdPharm1
        '
        Me.CmdPharm1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
        Me.CmdPharm1.Controls.Add(Me.InfoPharm)
        Me.CmdPharm1.Controls.Add(Me.Ipharm)
        Me.CmdPharm1.Controls.Add(Me.lblPharm)
        Me.CmdPharm1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdPharm1.DisabledBackColor = System.Drawing.Color.Empty
        Me.CmdPharm1.Location = New System.Drawing.Point(894, 104)
        Me.CmdPharm1.Margin = New System.Windows.Forms.Padding(20, 0, 0, 20)
        Me.CmdPharm1.Name = "CmdPharm1"
        Me.CmdPharm1.Size = New System.Drawing.Size(200, 189)
        Me.CmdPharm1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.CmdPharm1.Style.BackColor1.Color = System.Drawing.Color.White
        Me.CmdPharm1.Style.BackColor2.Color = System.Drawing.Color.White
        Me.CmdPharm1.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.CmdPharm1.Style.BorderColor.Color = System.Drawing.Color.White
        Me.CmdPharm1.Style.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.CmdPharm1.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.None
        Me.CmdPharm1.Style.BorderWidth = 10
        Me.CmdPharm1.Style.CornerDiameter = 40
        Me.CmdPharm1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.CmdPharm1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.CmdPharm1.TabIndex = 306
        Me.CmdPharm1.Text = " "
        '
        'InfoPharm
        '
        Me.InfoPharm.BackColor = System.Drawing.Color.Transparent
        Me.InfoPharm.Cursor = System.Windows.Forms.Cursors.Hand
        Me.InfoPharm.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoPharm.Location = New System.Drawing.Point(9, 119)
        Me.InfoPharm.Name = "InfoPharm"
        Me.InfoPharm.Size = New System.Drawing.Size(182, 69)
        Me.InfoPharm.TabIndex = 311
        Me.InfoPharm.Text = "Gérer le stock et pharmacie"
        '
        'Ipharm
        '
        Me.Ipharm.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
        Me.Ipharm.DisabledBackColor = System.Drawing.Color.Empty
        Me.Ipharm.Dock = System.Windows.Forms.DockStyle.Top
        Me.Ipharm.Location = New System.Drawing.Point(0, 0)
        Me.Ipharm.Margin = New System.Windows.Forms.Padding(20, 0, 0, 20)
        Me.Ipharm.Name = "Ipharm"
        Me.Ipharm.Padding = New System.Windows.Forms.Padding(5)
        Me.Ipharm.Size = New System.Drawing.Size(200, 91)
        Me.Ipharm.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.Ipharm.Style.BackColor1.Color = System.Drawing.Color.White
        Me.Ipharm.Style.BackColor2.Color = System.Drawing.Color.White
        Me.Ipharm.Style.BackgroundImage = CType(resources.GetObject("Ipharm.Style.BackgroundImage"), System.Drawing.Image)
        Me.Ipharm.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.Ipharm.Style.BorderColor.Color = System.Drawing.Color.White
        Me.Ipharm.Style.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.Ipharm.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.None
        Me.Ipharm.Style.BorderWidth = 10
        Me.Ipharm.Style.CornerDiameter = 20
        Me.Ipharm.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.Ipharm.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.Ipharm.TabIndex = 256
        Me.Ipharm.Text = " "
        '
        'CmdHR1
        '
        Me.CmdHR1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
        Me.CmdHR1.Controls.Add(Me.InfoHR)
        Me.CmdHR1.Controls.Add(Me.PicHR)
        Me.CmdHR1.Controls.Add(Me.TitleHR)
        Me.CmdHR1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdHR1.DisabledBackColor = System.Drawing.Color.Empty
        Me.CmdHR1.Location = New System.Drawing.Point(894, 299)
        Me.CmdHR1.Margin = New System.Windows.Forms.Padding(20, 0, 0, 20)
        Me.CmdHR1.Name = "CmdHR1"
        Me.CmdHR1.Size = New System.Drawing.Size(200, 189)
        Me.CmdHR1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.CmdHR1.Style.BackColor1.Color = System.Drawing.Color.White
        Me.CmdHR1.Style.BackColor2.Color = System.Drawing.Color.White
        Me.CmdHR1.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.CmdHR1.Style.BorderColor.Color = System.Drawing.Color.White
        Me.CmdHR1.Style.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.CmdHR1.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.None
        Me.CmdHR1.Style.BorderWidth = 10
        Me.CmdHR1.Style.CornerDiameter = 40
        Me.CmdHR1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.CmdHR1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.CmdHR1.TabIndex = 318
        Me.CmdHR1.Text = " "
        '
        'InfoHR
        '
        Me.InfoHR.BackColor = System.Drawing.Color.Transparent
        Me.InfoHR.Cursor = System.Windows.Forms.Cursors.Hand
        Me.InfoHR.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoHR.Location = New System.Drawing.Point(9, 115)
        Me.InfoHR.Name = "InfoHR"
        Me.InfoHR.Size = New System.Drawing.Size(182, 69)
        Me.InfoHR.TabIndex = 311
        Me.InfoHR.Text = "Gestion du personnel"
        '
        'PicHR
        '
        Me.PicHR.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
        Me.PicHR.DisabledBackColor = System.Drawing.Color.Empty
        Me.PicHR.Dock = System.Windows.Forms.DockStyle.Top
        Me.PicHR.Location = New System.Drawing.Point(0, 0)
        Me.PicHR.Margin = New System.Windows.Forms.Padding(20, 0, 0, 20)
        Me.PicHR.Name = "PicHR"
        Me.PicHR.Padding = New System.Windows.Forms.Padding(5)
        Me.PicHR.Size = New System.Drawing.Size(200, 91)
        Me.PicHR.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PicHR.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PicHR.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PicHR.Style.BackgroundImage = CType(resources.GetObject("PicHR.Style.BackgroundImage"), System.Drawing.Image)
        Me.PicHR.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.PicHR.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PicHR.Style.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.PicHR.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.None
        Me.PicHR.Style.BorderWidth = 10
        Me.PicHR.Style.CornerDiameter = 20
        Me.PicHR.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PicHR.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PicHR.TabIndex = 256
        Me.PicHR.Text = " "
        '
        'CmdCfg1
        '
        Me.CmdCfg1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
        Me.CmdCfg1.Controls.Add(Me.lblCFG)
        Me.CmdCfg1.Controls.Add(Me.InfoCFG)
        Me.CmdCfg1.Controls.Add(Me.PicCFG)
        Me.CmdCfg1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdCfg1.DisabledBackColor = System.Drawing.Color.Empty
        Me.CmdCfg1.Location = New System.Drawing.Point(681, 298)
        Me.CmdCfg1.Margin = New System.Windows.Forms.Padding(20, 0, 0, 20)
        Me.CmdCfg1.Name = "CmdCfg1"
        Me.CmdCfg1.Size = New System.Drawing.Size(200, 189)
        Me.CmdCfg1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.CmdCfg1.Style.BackColor1.Color = System.Drawing.Color.White
        Me.CmdCfg1.Style.BackColor2.Color = System.Drawing.Color.White
        Me.CmdCfg1.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.CmdCfg1.Style.BorderColor.Color = System.Drawing.Color.White
        Me.CmdCfg1.Style.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.CmdCfg1.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.None
        Me.CmdCfg1.Style.BorderWidth = 10
        Me.CmdCfg1.Style.CornerDiameter = 40
        Me.CmdCfg1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.CmdCfg1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.CmdCfg1.TabIndex = 317
        Me.CmdCfg1.Text = " "
        '
        'InfoCFG
        '
        Me.InfoCFG.BackColor = System.Drawing.Color.Transparent
        Me.InfoCFG.Cursor = System.Windows.Forms.Cursors.Hand
        Me.InfoCFG.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoCFG.Location = New System.Drawing.Point(9, 113)
        Me.InfoCFG.Name = "InfoCFG"
        Me.InfoCFG.Size = New System.Drawing.Size(182, 69)
        Me.InfoCFG.TabIndex = 311
        Me.InfoCFG.Text = "Paramètres et gestion du système"
        '
        'PicCFG
        '
        Me.PicCFG.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
        Me.PicCFG.DisabledBackColor = System.Drawing.Color.Empty
        Me.PicCFG.Dock = System.Windows.Forms.DockStyle.Top
        Me.PicCFG.Location = New System.Drawing.Point(0, 0)
        Me.PicCFG.Margin = New System.Windows.Forms.Padding(20, 0, 0, 20)
        Me.PicCFG.Name = "PicCFG"
        Me.PicCFG.Padding = New System.Windows.Forms.Padding(5)
        Me.PicCFG.Size = New System.Drawing.Size(200, 91)
        Me.PicCFG.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PicCFG.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PicCFG.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PicCFG.Style.BackgroundImage = CType(resources.GetObject("PicCFG.Style.BackgroundImage"), System.Drawing.Image)
        Me.PicCFG.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.PicCFG.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PicCFG.Style.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.PicCFG.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.None
        Me.PicCFG.Style.BorderWidth = 10
        Me.PicCFG.Style.CornerDiameter = 20
        Me.PicCFG.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PicCFG.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PicCFG.TabIndex = 256
        Me.PicCFG.Text = " "
        '
        'CmdFC1
        '
        Me.CmdFC1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
        Me.CmdFC1.Controls.Add(Me.InfosFC)
        Me.CmdFC1.Controls.Add(Me.PicFC)
        Me.CmdFC1.Controls.Add(Me.TTLFC)
        Me.CmdFC1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdFC1.DisabledBackColor = System.Drawing.Color.Empty
        Me.CmdFC1.Location = New System.Drawing.Point(468, 299)
        Me.CmdFC1.Margin = New System.Windows.Forms.Padding(20, 0, 0, 20)
        Me.CmdFC1.Name = "CmdFC1"
        Me.CmdFC1.Size = New System.Drawing.Size(200, 189)
        Me.CmdFC1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.CmdFC1.Style.BackColor1.Color = System.Drawing.Color.White
        Me.CmdFC1.Style.BackColor2.Color = System.Drawing.Color.White
        Me.CmdFC1.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.CmdFC1.Style.BorderColor.Color = System.Drawing.Color.White
        Me.CmdFC1.Style.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.CmdFC1.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.None
        Me.CmdFC1.Style.BorderWidth = 10
        Me.CmdFC1.Style.CornerDiameter = 40
        Me.CmdFC1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.CmdFC1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.CmdFC1.TabIndex = 316
        Me.CmdFC1.Text = " "
        '
        'InfosFC
        '
        Me.InfosFC.BackColor = System.Drawing.Color.Transparent
        Me.InfosFC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.InfosFC.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfosFC.Location = New System.Drawing.Point(8, 112)
        Me.InfosFC.Name = "InfosFC"
        Me.InfosFC.Size = New System.Drawing.Size(182, 69)
        Me.InfosFC.TabIndex = 311
        Me.InfosFC.Text = "Comptabilité et statistiques"
        '
        'PicFC
        '
        Me.PicFC.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
        Me.PicFC.DisabledBackColor = System.Drawing.Color.Empty
        Me.PicFC.Dock = System.Windows.Forms.DockStyle.Top
        Me.PicFC.Location = New System.Drawing.Point(0, 0)
        Me.PicFC.Margin = New System.Windows.Forms.Padding(20, 0, 0, 20)
        Me.PicFC.Name = "PicFC"
        Me.PicFC.Padding = New System.Windows.Forms.Padding(5)
        Me.PicFC.Size = New System.Drawing.Size(200, 91)
        Me.PicFC.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PicFC.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PicFC.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PicFC.Style.BackgroundImage = CType(resources.GetObject("PicFC.Style.BackgroundImage"), System.Drawing.Image)
        Me.PicFC.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.PicFC.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PicFC.Style.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.PicFC.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.None
        Me.PicFC.Style.BorderWidth = 10
        Me.PicFC.Style.CornerDiameter = 20
        Me.PicFC.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PicFC.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PicFC.TabIndex = 256
        Me.PicFC.Text = " "
        '
        'PanelEx1
        '
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
        Me.PanelEx1.Controls.Add(Me.LblInfo33)
        Me.PanelEx1.Controls.Add(Me.LblInfo22)
        Me.PanelEx1.Controls.Add(Me.LblInfo11)
        Me.PanelEx1.Controls.Add(Me.LblInfo00)
        Me.PanelEx1.Controls.Add(Me.LblInfo3)
        Me.PanelEx1.Controls.Add(Me.LblInfo2)
        Me.PanelEx1.Controls.Add(Me.LblInfo1)
        Me.PanelEx1.Controls.Add(Me.LblInfo0)
        Me.PanelEx1.Controls.Add(Me.PictureBox4)
        Me.PanelEx1.Controls.Add(Me.PictureBox3)
        Me.PanelEx1.Controls.Add(Me.PictureBox2)
        Me.PanelEx1.Controls.Add(Me.PictureBox1)
        Me.PanelEx1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Location = New System.Drawing.Point(113, 501)
        Me.PanelEx1.Margin = New System.Windows.Forms.Padding(20, 0, 0, 20)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(627, 99)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx1.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.PanelEx1.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PanelEx1.Style.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.PanelEx1.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.None
        Me.PanelEx1.Style.BorderWidth = 10
        Me.PanelEx1.Style.CornerDiameter = 40
        Me.PanelEx1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx1.TabIndex = 340
        Me.PanelEx1.Text = " "
        '
        'LblInfo33
        '
        Me.LblInfo33.BackColor = System.Drawing.Color.Transparent
        Me.LblInfo33.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblInfo33.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInfo33.Location = New System.Drawing.Point(549, 46)
        Me.LblInfo33.Name = "LblInfo33"
        Me.LblInfo33.Size = New System.Drawing.Size(78, 52)
        Me.LblInfo33.TabIndex = 325
        Me.LblInfo33.Text = "-"
        '
        'LblInfo22
        '
        Me.LblInfo22.BackColor = System.Drawing.Color.Transparent
        Me.LblInfo22.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblInfo22.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInfo22.Location = New System.Drawing.Point(391, 46)
        Me.LblInfo22.Name = "LblInfo22"
        Me.LblInfo22.Size = New System.Drawing.Size(93, 52)
        Me.LblInfo22.TabIndex = 324
        Me.LblInfo22.Text = "-"
        '
        'LblInfo11
        '
        Me.LblInfo11.BackColor = System.Drawing.Color.Transparent
        Me.LblInfo11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblInfo11.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInfo11.Location = New System.Drawing.Point(221, 42)
        Me.LblInfo11.Name = "LblInfo11"
        Me.LblInfo11.Size = New System.Drawing.Size(93, 52)
        Me.LblInfo11.TabIndex = 323
        Me.LblInfo11.Text = "-"
        '
        'LblInfo00
        '
        Me.LblInfo00.BackColor = System.Drawing.Color.Transparent
        Me.LblInfo00.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblInfo00.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInfo00.Location = New System.Drawing.Point(59, 42)
        Me.LblInfo00.Name = "LblInfo00"
        Me.LblInfo00.Size = New System.Drawing.Size(105, 52)
        Me.LblInfo00.TabIndex = 322
        Me.LblInfo00.Text = "-"
        '
        'LblInfo3
        '
        Me.LblInfo3.BackColor = System.Drawing.Color.Transparent
        Me.LblInfo3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblInfo3.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInfo3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(59, Byte), Integer))
        Me.LblInfo3.Location = New System.Drawing.Point(548, 21)
        Me.LblInfo3.Name = "LblInfo3"
        Me.LblInfo3.Size = New System.Drawing.Size(78, 26)
        Me.LblInfo3.TabIndex = 321
        Me.LblInfo3.Text = "0"
        '
        'LblInfo2
        '
        Me.LblInfo2.BackColor = System.Drawing.Color.Transparent
        Me.LblInfo2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblInfo2.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInfo2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.LblInfo2.Location = New System.Drawing.Point(389, 20)
        Me.LblInfo2.Name = "LblInfo2"
        Me.LblInfo2.Size = New System.Drawing.Size(78, 26)
        Me.LblInfo2.TabIndex = 320
        Me.LblInfo2.Text = "0"
        '
        'LblInfo1
        '
        Me.LblInfo1.BackColor = System.Drawing.Color.Transparent
        Me.LblInfo1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblInfo1.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInfo1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(4, Byte), Integer), CType(CType(159, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.LblInfo1.Location = New System.Drawing.Point(219, 21)
        Me.LblInfo1.Name = "LblInfo1"
        Me.LblInfo1.Size = New System.Drawing.Size(78, 26)
        Me.LblInfo1.TabIndex = 319
        Me.LblInfo1.Text = "0"
        '
        'LblInfo0
        '
        Me.LblInfo0.BackColor = System.Drawing.Color.Transparent
        Me.LblInfo0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblInfo0.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInfo0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(111, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.LblInfo0.Location = New System.Drawing.Point(57, 21)
        Me.LblInfo0.Name = "LblInfo0"
        Me.LblInfo0.Size = New System.Drawing.Size(78, 26)
        Me.LblInfo0.TabIndex = 318
        Me.LblInfo0.Text = "0"
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(500, 21)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(46, 45)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 317
        Me.PictureBox4.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(340, 21)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(46, 45)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 316
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(170, 21)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(46, 45)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 315
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(10, 22)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(46, 45)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 314
        Me.PictureBox1.TabStop = False
        '
        'PanelEx2
        '
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
        Me.PanelEx2.Controls.Add(Me.LblUser)
        Me.PanelEx2.Controls.Add(Me.PictureBox5)
        Me.PanelEx2.Controls.Add(Me.Label22)
        Me.PanelEx2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Location = New System.Drawing.Point(681, 21)
        Me.PanelEx2.Margin = New System.Windows.Forms.Padding(20, 0, 0, 20)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Size = New System.Drawing.Size(293, 63)
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx2.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.PanelEx2.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PanelEx2.Style.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.PanelEx2.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.None
        Me.PanelEx2.Style.BorderWidth = 10
        Me.PanelEx2.Style.CornerDiameter = 40
        Me.PanelEx2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx2.TabIndex = 344
        Me.PanelEx2.Text = " "
        '
        'LblUser
        '
        Me.LblUser.BackColor = System.Drawing.Color.Transparent
        Me.LblUser.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblUser.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUser.Location = New System.Drawing.Point(53, 17)
        Me.LblUser.Name = "LblUser"
        Me.LblUser.Size = New System.Drawing.Size(237, 26)
        Me.LblUser.TabIndex = 318
        Me.LblUser.Text = "Dr"
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(5, 7)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(46, 45)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox5.TabIndex = 317
        Me.PictureBox5.TabStop = False
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label22.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(8, 94)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(78, 26)
        Me.Label22.TabIndex = 32
        Me.Label22.Text = "Patient"
        '
        'PanelEx4
        '
        Me.PanelEx4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
        Me.PanelEx4.Controls.Add(Me.PictureBox9)
        Me.PanelEx4.Controls.Add(Me.PictureBox6)
        Me.PanelEx4.Controls.Add(Me.Label24)
        Me.PanelEx4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PanelEx4.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx4.Location = New System.Drawing.Point(986, 27)
        Me.PanelEx4.Margin = New System.Windows.Forms.Padding(20, 0, 0, 20)
        Me.PanelEx4.Name = "PanelEx4"
        Me.PanelEx4.Size = New System.Drawing.Size(44, 45)
        Me.PanelEx4.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx4.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx4.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx4.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.PanelEx4.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PanelEx4.Style.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.PanelEx4.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.None
        Me.PanelEx4.Style.BorderWidth = 10
        Me.PanelEx4.Style.CornerDiameter = 40
        Me.PanelEx4.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx4.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx4.TabIndex = 348
        Me.PanelEx4.Text = " "
        '
        'PictureBox9
        '
        Me.PictureBox9.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox9.BackgroundImage = CType(resources.GetObject("PictureBox9.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox9.Location = New System.Drawing.Point(2, 6)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(38, 34)
        Me.PictureBox9.TabIndex = 478
        Me.PictureBox9.TabStop = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(44, 45)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox6.TabIndex = 317
        Me.PictureBox6.TabStop = False
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label24.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(8, 94)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(78, 26)
        Me.Label24.TabIndex = 32
        Me.Label24.Text = "Patient"
        '
        'PanelEx6
        '
        Me.PanelEx6.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2010
        Me.PanelEx6.Controls.Add(Me.CmdOff)
        Me.PanelEx6.Controls.Add(Me.Label23)
        Me.PanelEx6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PanelEx6.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx6.Location = New System.Drawing.Point(1037, 27)
        Me.PanelEx6.Margin = New System.Windows.Forms.Padding(20, 0, 0, 20)
        Me.PanelEx6.Name = "PanelEx6"
        Me.PanelEx6.Size = New System.Drawing.Size(44, 45)
        Me.PanelEx6.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx6.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx6.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx6.Style.Border = DevComponents.DotNetBar.eBorderType.DashLineBorder
        Me.PanelEx6.Style.BorderColor.Color = System.Drawing.Color.White
        Me.PanelEx6.Style.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        Me.PanelEx6.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.None
        Me.PanelEx6.Style.BorderWidth = 10
        Me.PanelEx6.Style.CornerDiameter = 40
        Me.PanelEx6.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx6.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx6.TabIndex = 352
        Me.PanelEx6.Text = " "
        '
        'CmdOff
        '
        Me.CmdOff.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdOff.Image = CType(resources.GetObject("CmdOff.Image"), System.Drawing.Image)
        Me.CmdOff.Location = New System.Drawing.Point(0, 0)
        Me.CmdOff.Name = "CmdOff"
        Me.CmdOff.Size = New System.Drawing.Size(44, 45)
        Me.CmdOff.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CmdOff.TabIndex = 317
        Me.CmdOff.TabStop = False
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label23.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(8, 94)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(78, 26)
        Me.Label23.TabIndex = 32
        Me.Label23.Text = "Patient"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label25.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(179, 80)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(244, 21)
        Me.Label25.TabIndex = 353
        Me.Label25.Text = "Votre solution de gestion dentaire"
        '
        'PictureBox8
        '
        Me.PictureBox8.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox8.BackgroundImage = CType(resources.GetObject("PictureBox8.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox8.Location = New System.Drawing.Point(123, 12)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(345, 86)
        Me.PictureBox8.TabIndex = 354
        Me.PictureBox8.TabStop = False
        '
        'LblCitation
        '
        Me.LblCitation.BackColor = System.Drawing.Color.Transparent
        Me.LblCitation.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCitation.ForeColor = System.Drawing.Color.Azure
        Me.LblCitation.Location = New System.Drawing.Point(801, 521)
        Me.LblCitation.Name = "LblCitation"
        Me.LblCitation.Size = New System.Drawing.Size(185, 76)
        Me.LblCitation.TabIndex = 385
        Me.LblCitation.Text = "Pour la version Pro contacrez Editeur Exemple 0555 000 000"
        '
        'PictureBox7
        '
        Me.PictureBox7.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox7.BackgroundImage = CType(resources.GetObject("PictureBox7.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox7.Location = New System.Drawing.Point(17, 27)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(58, 56)
        Me.PictureBox7.TabIndex = 416
        Me.PictureBox7.TabStop = False
        '
        'MenuCFG
        '
        Me.MenuCFG.ImageScalingSize = New System.Drawing.Size(28, 28)
        Me.MenuCFG.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuCFGActiveShared})
        Me.MenuCFG.Name = "MenuCFG"
        Me.MenuCFG.Size = New System.Drawing.Size(167, 26)
        '
        'MenuCFGActiveShared
        '
        Me.MenuCFGActiveShared.Name = "MenuCFGActiveShared"
        Me.MenuCFGActiveShared.Size = New System.Drawing.Size(166, 22)
        Me.MenuCFGActiveShared.Text = "Activer le partage"
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1105, 629)
        Me.Controls.Add(Me.PictureBox7)
        Me.Controls.Add(Me.LblCitation)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.PictureBox8)
        Me.Controls.Add(Me.PanelEx6)
        Me.Controls.Add(Me.PanelEx4)
        Me.Controls.Add(Me.PanelEx2)
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.CmdHR1)
        Me.Controls.Add(Me.CmdCfg1)
        Me.Controls.Add(Me.CmdFC1)
        Me.Controls.Add(Me.CmdPharm1)
        Me.Controls.Add(Me.CmdRDV1)
        Me.Controls.Add(Me.CmdPat1)
        Me.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FENNEDEX Free"
        Me.CmdPat1.ResumeLayout(False)
        Me.CmdRDV1.ResumeLayout(False)
        Me.CmdPharm1.ResumeLayout(False)
        Me.CmdHR1.ResumeLayout(False)
        Me.CmdCfg1.ResumeLayout(False)
        Me.CmdCfg1.PerformLayout()
        Me.CmdFC1.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx2.ResumeLayout(False)
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx4.ResumeLayout(False)
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx6.ResumeLayout(False)
        CType(Me.CmdOff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuCFG.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TimerCall As Timer
    Friend WithEvents TimeLabo As Timer
    Friend WithEvents TTLRDV As Label
    Friend WithEvents lblPharm As Label
    Friend WithEvents TitleHR As Label
    Friend WithEvents lblCFG As Label
    Friend WithEvents TTLFC As Label
    Friend WithEvents TTLFrmPat As Label
    Friend WithEvents PicFrmPat As DevComponents.DotNetBar.PanelEx
    Friend WithEvents CmdPat1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents InfoFrmPat As Label
    Friend WithEvents CmdRDV1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents picFrmRDV As DevComponents.DotNetBar.PanelEx
    Friend WithEvents CmdPharm1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Ipharm As DevComponents.DotNetBar.PanelEx
    Friend WithEvents CmdHR1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PicHR As DevComponents.DotNetBar.PanelEx
    Friend WithEvents CmdCfg1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PicCFG As DevComponents.DotNetBar.PanelEx
    Friend WithEvents CmdFC1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PicFC As DevComponents.DotNetBar.PanelEx
    Friend WithEvents InfoRDV As Label
    Friend WithEvents InfoPharm As Label
    Friend WithEvents InfoHR As Label
    Friend WithEvents InfoCFG As Label
    Friend WithEvents InfosFC As Label
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LblInfo33 As Label
    Friend WithEvents LblInfo22 As Label
    Friend WithEvents LblInfo11 As Label
    Friend WithEvents LblInfo00 As Label
    Friend WithEvents LblInfo3 As Label
    Friend WithEvents LblInfo2 As Label
    Friend WithEvents LblInfo1 As Label
    Friend WithEvents LblInfo0 As Label
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LblUser As Label
    Friend WithEvents PictureBox5 As PictureBox
    Friend WithEvents Label22 As Label
    Friend WithEvents PanelEx4 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents Label24 As Label
    Friend WithEvents PanelEx6 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents CmdOff As PictureBox
    Friend WithEvents Label23 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents PictureBox8 As PictureBox
    Friend WithEvents LblCitation As Label
    Friend WithEvents PictureBox7 As PictureBox
    Friend WithEvents MenuCFG As ContextMenuStrip
    Friend WithEvents MenuCFGActiveShared As ToolStripMenuItem
    Friend WithEvents PictureBox9 As PictureBox
End Class
