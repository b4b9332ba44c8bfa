<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmAddRDV
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAddRDV))
        Me.PnmRDV = New DevComponents.DotNetBar.PanelEx()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Tab1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.TxtNumRDV = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtInfo4 = New System.Windows.Forms.Label()
        Me.TxtInfo0 = New System.Windows.Forms.Label()
        Me.PanelBloc = New DevComponents.DotNetBar.PanelEx()
        Me.OpsCFRM = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblbloc = New System.Windows.Forms.Label()
        Me.OpsConfirm = New System.Windows.Forms.CheckBox()
        Me.TxtInfo1 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtNotes = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lblND = New System.Windows.Forms.Label()
        Me.lblNH = New System.Windows.Forms.Label()
        Me.CmdMotRDV = New System.Windows.Forms.PictureBox()
        Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx()
        Me.TxtTime = New System.Windows.Forms.ComboBox()
        Me.LblAgent = New System.Windows.Forms.Label()
        Me.TxtRDV = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.TxtMed = New System.Windows.Forms.Label()
        Me.TxtNumPat = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtNomPat = New System.Windows.Forms.Label()
        Me.lblMED = New System.Windows.Forms.Label()
        Me.TxtH = New System.Windows.Forms.Label()
        Me.DTRdv = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Cmd1 = New System.Windows.Forms.Button()
        Me.Cmd2 = New System.Windows.Forms.Button()
        Me.Cmd3 = New System.Windows.Forms.Button()
        Me.Cmd4 = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.FlexHistoGLB = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.C1FlexGridClassic1 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.LblHeaderSub = New System.Windows.Forms.Label()
        Me.LblHeaderTitle = New System.Windows.Forms.Label()
        Me.CMDNewPrt = New System.Windows.Forms.Button()
        Me.CmdDel = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.MenuPatAtt = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuPatAttMed = New System.Windows.Forms.ToolStripMenuItem()
        Me.BKG1 = New System.ComponentModel.BackgroundWorker()
        Me.BKG2 = New System.ComponentModel.BackgroundWorker()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PnmRDV.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Tab1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.PanelEx3.SuspendLayout()
        Me.PanelBloc.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        CType(Me.CmdMotRDV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx4.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.FlexHistoGLB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.C1FlexGridClassic1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.MenuPatAtt.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnmRDV
        '
        Me.PnmRDV.CanvasColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.PnmRDV.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.PnmRDV.Controls.Add(Me.Panel1)
        Me.PnmRDV.Controls.Add(Me.Panel6)
        Me.PnmRDV.DisabledBackColor = System.Drawing.Color.Empty
        Me.PnmRDV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnmRDV.Location = New System.Drawing.Point(0, 0)
        Me.PnmRDV.Margin = New System.Windows.Forms.Padding(0)
        Me.PnmRDV.Name = "PnmRDV"
        Me.PnmRDV.Padding = New System.Windows.Forms.Padding(1)
        Me.PnmRDV.Size = New System.Drawing.Size(760, 720)
        '
        '
        '
        Me.PnmRDV.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PnmRDV.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.PnmRDV.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.PnmRDV.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PnmRDV.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.PnmRDV.Style.BorderWidth = 1
        Me.PnmRDV.Style.CornerDiameter = 14
        Me.PnmRDV.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PnmRDV.Style.ForeColor.ColorSchemePart = CType(54, DevComponents.DotNetBar.eColorSchemePart)
        Me.PnmRDV.Style.GradientAngle = 90
        Me.PnmRDV.TabIndex = 87
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Tab1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(1, 73)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(14, 10, 14, 12)
        Me.Panel1.Size = New System.Drawing.Size(758, 646)
        Me.Panel1.TabIndex = 247
        '
        'Tab1
        '
        Me.Tab1.Controls.Add(Me.TabPage1)
        Me.Tab1.Controls.Add(Me.TabPage2)
        Me.Tab1.Controls.Add(Me.TabPage3)
        Me.Tab1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Tab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tab1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.Tab1.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tab1.ItemSize = New System.Drawing.Size(170, 36)
        Me.Tab1.Location = New System.Drawing.Point(14, 10)
        Me.Tab1.Name = "Tab1"
        Me.Tab1.Padding = New System.Drawing.Point(0, 3)
        Me.Tab1.SelectedIndex = 0
        Me.Tab1.Size = New System.Drawing.Size(730, 624)
        Me.Tab1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.Tab1.TabIndex = 171
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.PanelEx3)
        Me.TabPage1.Controls.Add(Me.PanelEx2)
        Me.TabPage1.Controls.Add(Me.PanelEx1)
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.TabPage1.Location = New System.Drawing.Point(4, 40)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(0)
        Me.TabPage1.Size = New System.Drawing.Size(722, 580)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "📅  Rendez-vous"
        '
        'PanelEx3
        '
        Me.PanelEx3.CanvasColor = System.Drawing.Color.White
        Me.PanelEx3.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.PanelEx3.Controls.Add(Me.TxtNumRDV)
        Me.PanelEx3.Controls.Add(Me.Label15)
        Me.PanelEx3.Controls.Add(Me.TxtInfo4)
        Me.PanelEx3.Controls.Add(Me.TxtInfo0)
        Me.PanelEx3.Controls.Add(Me.PanelBloc)
        Me.PanelEx3.Controls.Add(Me.Label9)
        Me.PanelEx3.Controls.Add(Me.lblbloc)
        Me.PanelEx3.Controls.Add(Me.OpsConfirm)
        Me.PanelEx3.Controls.Add(Me.TxtInfo1)
        Me.PanelEx3.Controls.Add(Me.Label11)
        Me.PanelEx3.Controls.Add(Me.CheckBox2)
        Me.PanelEx3.Controls.Add(Me.CheckBox1)
        Me.PanelEx3.Controls.Add(Me.Label1)
        Me.PanelEx3.Controls.Add(Me.Label6)
        Me.PanelEx3.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx3.Location = New System.Drawing.Point(444, 154)
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Padding = New System.Windows.Forms.Padding(14)
        Me.PanelEx3.Size = New System.Drawing.Size(278, 412)
        '
        '
        '
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx3.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx3.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.PanelEx3.Style.CornerDiameter = 12
        Me.PanelEx3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = CType(54, DevComponents.DotNetBar.eColorSchemePart)
        Me.PanelEx3.Style.GradientAngle = 90
        Me.PanelEx3.TabIndex = 308
        '
        'TxtNumRDV
        '
        Me.TxtNumRDV.AutoSize = True
        Me.TxtNumRDV.BackColor = System.Drawing.Color.Transparent
        Me.TxtNumRDV.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNumRDV.ForeColor = System.Drawing.Color.FromArgb(CType(CType(148, Byte), Integer), CType(CType(163, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.TxtNumRDV.Location = New System.Drawing.Point(14, 385)
        Me.TxtNumRDV.Name = "TxtNumRDV"
        Me.TxtNumRDV.Size = New System.Drawing.Size(56, 13)
        Me.TxtNumRDV.TabIndex = 288
        Me.TxtNumRDV.Text = "N° RDV : 0"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(14, 12)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(155, 19)
        Me.Label15.TabIndex = 283
        Me.Label15.Text = "Patient & Confirmation"
        '
        'TxtInfo4
        '
        Me.TxtInfo4.BackColor = System.Drawing.Color.Transparent
        Me.TxtInfo4.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInfo4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.TxtInfo4.Location = New System.Drawing.Point(14, 153)
        Me.TxtInfo4.Name = "TxtInfo4"
        Me.TxtInfo4.Size = New System.Drawing.Size(250, 22)
        Me.TxtInfo4.TabIndex = 192
        Me.TxtInfo4.Text = "0 DZD"
        '
        'TxtInfo0
        '
        Me.TxtInfo0.BackColor = System.Drawing.Color.Transparent
        Me.TxtInfo0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TxtInfo0.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInfo0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.TxtInfo0.Location = New System.Drawing.Point(14, 58)
        Me.TxtInfo0.Name = "TxtInfo0"
        Me.TxtInfo0.Size = New System.Drawing.Size(250, 22)
        Me.TxtInfo0.TabIndex = 284
        Me.TxtInfo0.Text = "-"
        '
        'PanelBloc
        '
        Me.PanelBloc.CanvasColor = System.Drawing.Color.White
        Me.PanelBloc.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.PanelBloc.Controls.Add(Me.OpsCFRM)
        Me.PanelBloc.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelBloc.Location = New System.Drawing.Point(14, 204)
        Me.PanelBloc.Name = "PanelBloc"
        Me.PanelBloc.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.PanelBloc.Size = New System.Drawing.Size(250, 32)
        '
        '
        '
        Me.PanelBloc.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelBloc.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelBloc.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelBloc.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelBloc.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.PanelBloc.Style.CornerDiameter = 8
        Me.PanelBloc.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelBloc.Style.ForeColor.ColorSchemePart = CType(54, DevComponents.DotNetBar.eColorSchemePart)
        Me.PanelBloc.Style.GradientAngle = 90
        Me.PanelBloc.TabIndex = 220
        '
        'OpsCFRM
        '
        Me.OpsCFRM.BackColor = System.Drawing.Color.White
        Me.OpsCFRM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OpsCFRM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OpsCFRM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OpsCFRM.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpsCFRM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.OpsCFRM.FormattingEnabled = True
        Me.OpsCFRM.Items.AddRange(New Object() {"Non confirmé", "Confirmé", "Sans réponse", "Reporté", "Annulé", "Faux numéro"})
        Me.OpsCFRM.Location = New System.Drawing.Point(4, 3)
        Me.OpsCFRM.MaxDropDownItems = 8
        Me.OpsCFRM.Name = "OpsCFRM"
        Me.OpsCFRM.Size = New System.Drawing.Size(242, 24)
        Me.OpsCFRM.TabIndex = 30
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(14, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(102, 13)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "N° DE TÉLÉPHONE"
        '
        'lblbloc
        '
        Me.lblbloc.AutoSize = True
        Me.lblbloc.BackColor = System.Drawing.Color.Transparent
        Me.lblbloc.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbloc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lblbloc.Location = New System.Drawing.Point(14, 186)
        Me.lblbloc.Name = "lblbloc"
        Me.lblbloc.Size = New System.Drawing.Size(147, 13)
        Me.lblbloc.TabIndex = 221
        Me.lblbloc.Text = "STATUT DE CONFIRMATION"
        '
        'OpsConfirm
        '
        Me.OpsConfirm.AutoSize = True
        Me.OpsConfirm.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OpsConfirm.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpsConfirm.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.OpsConfirm.Location = New System.Drawing.Point(14, 270)
        Me.OpsConfirm.Name = "OpsConfirm"
        Me.OpsConfirm.Size = New System.Drawing.Size(71, 19)
        Me.OpsConfirm.TabIndex = 180
        Me.OpsConfirm.Text = "📞 Appel"
        Me.OpsConfirm.UseVisualStyleBackColor = True
        '
        'TxtInfo1
        '
        Me.TxtInfo1.BackColor = System.Drawing.Color.Transparent
        Me.TxtInfo1.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInfo1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.TxtInfo1.Location = New System.Drawing.Point(14, 106)
        Me.TxtInfo1.Name = "TxtInfo1"
        Me.TxtInfo1.Size = New System.Drawing.Size(250, 20)
        Me.TxtInfo1.TabIndex = 33
        Me.TxtInfo1.Text = "-"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(14, 88)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 13)
        Me.Label11.TabIndex = 29
        Me.Label11.Text = "ADRESSE"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckBox2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.CheckBox2.Location = New System.Drawing.Point(175, 270)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(62, 19)
        Me.CheckBox2.TabIndex = 187
        Me.CheckBox2.Text = "📱 App"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.CheckBox1.Location = New System.Drawing.Point(95, 270)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(66, 19)
        Me.CheckBox1.TabIndex = 186
        Me.CheckBox1.Text = "💬 SMS"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(14, 248)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 13)
        Me.Label1.TabIndex = 185
        Me.Label1.Text = "CANAL DE RAPPEL"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(14, 134)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(111, 13)
        Me.Label6.TabIndex = 191
        Me.Label6.Text = "SOLDE DU PATIENT"
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.Color.White
        Me.PanelEx2.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.PanelEx2.Controls.Add(Me.Label14)
        Me.PanelEx2.Controls.Add(Me.Label4)
        Me.PanelEx2.Controls.Add(Me.Label7)
        Me.PanelEx2.Controls.Add(Me.Label8)
        Me.PanelEx2.Controls.Add(Me.TxtNotes)
        Me.PanelEx2.Controls.Add(Me.lblND)
        Me.PanelEx2.Controls.Add(Me.lblNH)
        Me.PanelEx2.Controls.Add(Me.CmdMotRDV)
        Me.PanelEx2.Controls.Add(Me.PanelEx4)
        Me.PanelEx2.Controls.Add(Me.LblAgent)
        Me.PanelEx2.Controls.Add(Me.TxtRDV)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Location = New System.Drawing.Point(0, 154)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Padding = New System.Windows.Forms.Padding(14)
        Me.PanelEx2.Size = New System.Drawing.Size(434, 412)
        '
        '
        '
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx2.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.PanelEx2.Style.CornerDiameter = 12
        Me.PanelEx2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = CType(54, DevComponents.DotNetBar.eColorSchemePart)
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.TabIndex = 298
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(14, 12)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(161, 19)
        Me.Label14.TabIndex = 282
        Me.Label14.Text = "Détails du rendez-vous"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(14, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 13)
        Me.Label4.TabIndex = 176
        Me.Label4.Text = "DURÉE ESTIMÉE"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(14, 154)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(143, 13)
        Me.Label7.TabIndex = 179
        Me.Label7.Text = "OBSERVATIONS & NOTES"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(14, 98)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(147, 13)
        Me.Label8.TabIndex = 181
        Me.Label8.Text = "MOTIF DU RENDEZ-VOUS"
        '
        'TxtNotes
        '
        Me.TxtNotes.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxtNotes.Border.BorderColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TxtNotes.Border.Class = "TextBoxBorder"
        Me.TxtNotes.Border.CornerDiameter = 8
        Me.TxtNotes.Border.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.TxtNotes.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNotes.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.TxtNotes.Location = New System.Drawing.Point(14, 172)
        Me.TxtNotes.Margin = New System.Windows.Forms.Padding(0)
        Me.TxtNotes.Multiline = True
        Me.TxtNotes.Name = "TxtNotes"
        Me.TxtNotes.PreventEnterBeep = True
        Me.TxtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtNotes.Size = New System.Drawing.Size(406, 155)
        Me.TxtNotes.TabIndex = 183
        Me.TxtNotes.Tag = ""
        '
        'lblND
        '
        Me.lblND.AutoSize = True
        Me.lblND.Location = New System.Drawing.Point(240, 12)
        Me.lblND.Name = "lblND"
        Me.lblND.Size = New System.Drawing.Size(13, 17)
        Me.lblND.TabIndex = 171
        Me.lblND.Text = "0"
        Me.lblND.Visible = False
        '
        'lblNH
        '
        Me.lblNH.AutoSize = True
        Me.lblNH.Location = New System.Drawing.Point(280, 12)
        Me.lblNH.Name = "lblNH"
        Me.lblNH.Size = New System.Drawing.Size(13, 17)
        Me.lblNH.TabIndex = 172
        Me.lblNH.Text = "0"
        Me.lblNH.Visible = False
        '
        'CmdMotRDV
        '
        Me.CmdMotRDV.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.CmdMotRDV.BackgroundImage = CType(resources.GetObject("CmdMotRDV.BackgroundImage"), System.Drawing.Image)
        Me.CmdMotRDV.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.CmdMotRDV.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdMotRDV.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CmdMotRDV.Location = New System.Drawing.Point(388, 116)
        Me.CmdMotRDV.Name = "CmdMotRDV"
        Me.CmdMotRDV.Size = New System.Drawing.Size(32, 30)
        Me.CmdMotRDV.TabIndex = 271
        Me.CmdMotRDV.TabStop = False
        Me.ToolTip1.SetToolTip(Me.CmdMotRDV, "Choisir un motif fréquent")
        '
        'PanelEx4
        '
        Me.PanelEx4.CanvasColor = System.Drawing.Color.White
        Me.PanelEx4.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.PanelEx4.Controls.Add(Me.TxtTime)
        Me.PanelEx4.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx4.Location = New System.Drawing.Point(14, 58)
        Me.PanelEx4.Name = "PanelEx4"
        Me.PanelEx4.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.PanelEx4.Size = New System.Drawing.Size(406, 32)
        '
        '
        '
        Me.PanelEx4.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx4.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx4.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx4.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx4.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.PanelEx4.Style.CornerDiameter = 8
        Me.PanelEx4.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx4.Style.ForeColor.ColorSchemePart = CType(54, DevComponents.DotNetBar.eColorSchemePart)
        Me.PanelEx4.Style.GradientAngle = 90
        Me.PanelEx4.TabIndex = 194
        '
        'TxtTime
        '
        Me.TxtTime.BackColor = System.Drawing.Color.White
        Me.TxtTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtTime.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TxtTime.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTime.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.TxtTime.FormattingEnabled = True
        Me.TxtTime.Items.AddRange(New Object() {"30 min", "1 heure", "1 heure 30", "2 heures", "2 heures 30", "3 heures", "3 heures 30", "4 heures"})
        Me.TxtTime.Location = New System.Drawing.Point(4, 3)
        Me.TxtTime.Name = "TxtTime"
        Me.TxtTime.Size = New System.Drawing.Size(398, 24)
        Me.TxtTime.TabIndex = 25
        '
        'LblAgent
        '
        Me.LblAgent.BackColor = System.Drawing.Color.Transparent
        Me.LblAgent.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblAgent.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAgent.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.LblAgent.Location = New System.Drawing.Point(14, 335)
        Me.LblAgent.Name = "LblAgent"
        Me.LblAgent.Size = New System.Drawing.Size(406, 62)
        Me.LblAgent.TabIndex = 207
        Me.LblAgent.Text = "RDV enregistré par :"
        '
        'TxtRDV
        '
        Me.TxtRDV.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxtRDV.Border.BorderColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TxtRDV.Border.Class = "TextBoxBorder"
        Me.TxtRDV.Border.CornerDiameter = 8
        Me.TxtRDV.Border.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.TxtRDV.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRDV.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.TxtRDV.Location = New System.Drawing.Point(14, 116)
        Me.TxtRDV.Margin = New System.Windows.Forms.Padding(0)
        Me.TxtRDV.Name = "TxtRDV"
        Me.TxtRDV.PreventEnterBeep = True
        Me.TxtRDV.Size = New System.Drawing.Size(368, 30)
        Me.TxtRDV.TabIndex = 291
        Me.TxtRDV.Tag = ""
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.Color.White
        Me.PanelEx1.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.PanelEx1.Controls.Add(Me.TxtMed)
        Me.PanelEx1.Controls.Add(Me.TxtNumPat)
        Me.PanelEx1.Controls.Add(Me.Label10)
        Me.PanelEx1.Controls.Add(Me.TxtNomPat)
        Me.PanelEx1.Controls.Add(Me.lblMED)
        Me.PanelEx1.Controls.Add(Me.TxtH)
        Me.PanelEx1.Controls.Add(Me.DTRdv)
        Me.PanelEx1.Controls.Add(Me.Label3)
        Me.PanelEx1.Controls.Add(Me.Label2)
        Me.PanelEx1.Controls.Add(Me.Label5)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Location = New System.Drawing.Point(0, 52)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Padding = New System.Windows.Forms.Padding(14)
        Me.PanelEx1.Size = New System.Drawing.Size(722, 92)
        '
        '
        '
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx1.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.PanelEx1.Style.CornerDiameter = 12
        Me.PanelEx1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = CType(54, DevComponents.DotNetBar.eColorSchemePart)
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 281
        '
        'TxtMed
        '
        Me.TxtMed.AutoSize = True
        Me.TxtMed.BackColor = System.Drawing.Color.Transparent
        Me.TxtMed.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TxtMed.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.TxtMed.Location = New System.Drawing.Point(92, 60)
        Me.TxtMed.Name = "TxtMed"
        Me.TxtMed.Size = New System.Drawing.Size(15, 19)
        Me.TxtMed.TabIndex = 241
        Me.TxtMed.Text = "-"
        '
        'TxtNumPat
        '
        Me.TxtNumPat.AutoSize = True
        Me.TxtNumPat.BackColor = System.Drawing.Color.Transparent
        Me.TxtNumPat.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TxtNumPat.Font = New System.Drawing.Font("Segoe UI", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNumPat.ForeColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.TxtNumPat.Location = New System.Drawing.Point(105, 36)
        Me.TxtNumPat.Name = "TxtNumPat"
        Me.TxtNumPat.Size = New System.Drawing.Size(15, 19)
        Me.TxtNumPat.TabIndex = 240
        Me.TxtNumPat.Text = "-"
        Me.ToolTip1.SetToolTip(Me.TxtNumPat, "Cliquer pour copier le numéro de dossier")
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(14, 38)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(89, 13)
        Me.Label10.TabIndex = 239
        Me.Label10.Text = "CODE PATIENT :"
        '
        'TxtNomPat
        '
        Me.TxtNomPat.AutoSize = True
        Me.TxtNomPat.BackColor = System.Drawing.Color.Transparent
        Me.TxtNomPat.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNomPat.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.TxtNomPat.Location = New System.Drawing.Point(75, 9)
        Me.TxtNomPat.Name = "TxtNomPat"
        Me.TxtNomPat.Size = New System.Drawing.Size(16, 21)
        Me.TxtNomPat.TabIndex = 238
        Me.TxtNomPat.Text = "-"
        '
        'lblMED
        '
        Me.lblMED.AutoSize = True
        Me.lblMED.BackColor = System.Drawing.Color.Transparent
        Me.lblMED.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMED.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lblMED.Location = New System.Drawing.Point(14, 62)
        Me.lblMED.Name = "lblMED"
        Me.lblMED.Size = New System.Drawing.Size(73, 13)
        Me.lblMED.TabIndex = 178
        Me.lblMED.Text = "PRATICIEN :"
        '
        'TxtH
        '
        Me.TxtH.AutoSize = True
        Me.TxtH.BackColor = System.Drawing.Color.Transparent
        Me.TxtH.Font = New System.Drawing.Font("Segoe UI", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtH.ForeColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.TxtH.Location = New System.Drawing.Point(610, 30)
        Me.TxtH.Name = "TxtH"
        Me.TxtH.Size = New System.Drawing.Size(60, 25)
        Me.TxtH.TabIndex = 237
        Me.TxtH.Text = "00:00"
        '
        'DTRdv
        '
        Me.DTRdv.AutoSize = True
        Me.DTRdv.BackColor = System.Drawing.Color.Transparent
        Me.DTRdv.Font = New System.Drawing.Font("Segoe UI", 11.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTRdv.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.DTRdv.Location = New System.Drawing.Point(470, 32)
        Me.DTRdv.Name = "DTRdv"
        Me.DTRdv.Size = New System.Drawing.Size(98, 21)
        Me.DTRdv.TabIndex = 236
        Me.DTRdv.Text = "01/01/2026"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(610, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 235
        Me.Label3.Text = "HEURE"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(470, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 173
        Me.Label2.Text = "DATE DU RDV"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(14, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 177
        Me.Label5.Text = "PATIENT"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.FlowLayoutPanel1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(722, 46)
        Me.Panel2.TabIndex = 285
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.FlowLayoutPanel1.Controls.Add(Me.Cmd1)
        Me.FlowLayoutPanel1.Controls.Add(Me.Cmd2)
        Me.FlowLayoutPanel1.Controls.Add(Me.Cmd3)
        Me.FlowLayoutPanel1.Controls.Add(Me.Cmd4)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(722, 46)
        Me.FlowLayoutPanel1.TabIndex = 241
        '
        'Cmd1
        '
        Me.Cmd1.BackColor = System.Drawing.Color.White
        Me.Cmd1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Cmd1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Cmd1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cmd1.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cmd1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.Cmd1.Image = CType(resources.GetObject("Cmd1.Image"), System.Drawing.Image)
        Me.Cmd1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Cmd1.Location = New System.Drawing.Point(0, 3)
        Me.Cmd1.Margin = New System.Windows.Forms.Padding(0, 3, 8, 3)
        Me.Cmd1.Name = "Cmd1"
        Me.Cmd1.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Cmd1.Size = New System.Drawing.Size(165, 38)
        Me.Cmd1.TabIndex = 384
        Me.Cmd1.Text = "     Rechercher"
        Me.ToolTip1.SetToolTip(Me.Cmd1, "Rechercher un patient dans la base")
        Me.Cmd1.UseVisualStyleBackColor = False
        '
        'Cmd2
        '
        Me.Cmd2.BackColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.Cmd2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Cmd2.FlatAppearance.BorderSize = 0
        Me.Cmd2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cmd2.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cmd2.ForeColor = System.Drawing.Color.White
        Me.Cmd2.Image = CType(resources.GetObject("Cmd2.Image"), System.Drawing.Image)
        Me.Cmd2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Cmd2.Location = New System.Drawing.Point(173, 3)
        Me.Cmd2.Margin = New System.Windows.Forms.Padding(0, 3, 8, 3)
        Me.Cmd2.Name = "Cmd2"
        Me.Cmd2.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Cmd2.Size = New System.Drawing.Size(175, 38)
        Me.Cmd2.TabIndex = 385
        Me.Cmd2.Text = "     Nouveau dossier"
        Me.ToolTip1.SetToolTip(Me.Cmd2, "Créer un nouveau dossier patient")
        Me.Cmd2.UseVisualStyleBackColor = False
        '
        'Cmd3
        '
        Me.Cmd3.BackColor = System.Drawing.Color.White
        Me.Cmd3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Cmd3.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Cmd3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cmd3.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cmd3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.Cmd3.Image = CType(resources.GetObject("Cmd3.Image"), System.Drawing.Image)
        Me.Cmd3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Cmd3.Location = New System.Drawing.Point(356, 3)
        Me.Cmd3.Margin = New System.Windows.Forms.Padding(0, 3, 8, 3)
        Me.Cmd3.Name = "Cmd3"
        Me.Cmd3.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Cmd3.Size = New System.Drawing.Size(170, 38)
        Me.Cmd3.TabIndex = 386
        Me.Cmd3.Text = "     Dossier patient"
        Me.ToolTip1.SetToolTip(Me.Cmd3, "Ouvrir la fiche médicale de ce patient")
        Me.Cmd3.UseVisualStyleBackColor = False
        '
        'Cmd4
        '
        Me.Cmd4.BackColor = System.Drawing.Color.White
        Me.Cmd4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Cmd4.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Cmd4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cmd4.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cmd4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.Cmd4.Image = CType(resources.GetObject("Cmd4.Image"), System.Drawing.Image)
        Me.Cmd4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Cmd4.Location = New System.Drawing.Point(534, 3)
        Me.Cmd4.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.Cmd4.Name = "Cmd4"
        Me.Cmd4.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Cmd4.Size = New System.Drawing.Size(180, 38)
        Me.Cmd4.TabIndex = 387
        Me.Cmd4.Text = "     Salle d'attente"
        Me.ToolTip1.SetToolTip(Me.Cmd4, "Mettre le patient en salle d'attente")
        Me.Cmd4.UseVisualStyleBackColor = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.FlexHistoGLB)
        Me.TabPage2.Location = New System.Drawing.Point(4, 40)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Size = New System.Drawing.Size(722, 580)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "📜  Historique des soins"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'FlexHistoGLB
        '
        Me.FlexHistoGLB.BackColor = System.Drawing.Color.White
        Me.FlexHistoGLB.BackColorAlternate = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.FlexHistoGLB.BackColorBkg = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.FlexHistoGLB.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.FlexHistoGLB.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.FlexHistoGLB.ColumnInfo = "10,0,0,0,0,-1,Columns:"
        Me.FlexHistoGLB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexHistoGLB.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.FlexHistoGLB.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.None
        Me.FlexHistoGLB.FixedCols = 0
        Me.FlexHistoGLB.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlexHistoGLB.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.FlexHistoGLB.GridColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.FlexHistoGLB.GridColorFixed = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.FlexHistoGLB.Location = New System.Drawing.Point(4, 4)
        Me.FlexHistoGLB.Name = "FlexHistoGLB"
        Me.FlexHistoGLB.NodeClosedPicture = Nothing
        Me.FlexHistoGLB.NodeOpenPicture = Nothing
        Me.FlexHistoGLB.OutlineCol = -1
        Me.FlexHistoGLB.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FlexHistoGLB.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.ByRow
        Me.FlexHistoGLB.Size = New System.Drawing.Size(714, 572)
        Me.FlexHistoGLB.StyleInfo = resources.GetString("FlexHistoGLB.StyleInfo")
        Me.FlexHistoGLB.TabIndex = 12
        Me.FlexHistoGLB.TreeColor = System.Drawing.Color.DarkGray
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.TabPage3.Controls.Add(Me.C1FlexGridClassic1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 40)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage3.Size = New System.Drawing.Size(722, 580)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "📞  Journal des appels"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'C1FlexGridClassic1
        '
        Me.C1FlexGridClassic1.BackColor = System.Drawing.Color.White
        Me.C1FlexGridClassic1.BackColorAlternate = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.C1FlexGridClassic1.BackColorBkg = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.C1FlexGridClassic1.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.C1FlexGridClassic1.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.C1FlexGridClassic1.ColumnInfo = "10,0,0,0,0,-1,Columns:"
        Me.C1FlexGridClassic1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1FlexGridClassic1.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.None
        Me.C1FlexGridClassic1.FixedCols = 0
        Me.C1FlexGridClassic1.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C1FlexGridClassic1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.C1FlexGridClassic1.GridColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.C1FlexGridClassic1.GridColorFixed = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.C1FlexGridClassic1.Location = New System.Drawing.Point(4, 4)
        Me.C1FlexGridClassic1.Name = "C1FlexGridClassic1"
        Me.C1FlexGridClassic1.NodeClosedPicture = Nothing
        Me.C1FlexGridClassic1.NodeOpenPicture = Nothing
        Me.C1FlexGridClassic1.OutlineCol = -1
        Me.C1FlexGridClassic1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.C1FlexGridClassic1.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.ByRow
        Me.C1FlexGridClassic1.Size = New System.Drawing.Size(714, 572)
        Me.C1FlexGridClassic1.StyleInfo = resources.GetString("C1FlexGridClassic1.StyleInfo")
        Me.C1FlexGridClassic1.TabIndex = 12
        Me.C1FlexGridClassic1.TreeColor = System.Drawing.Color.DarkGray
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.Controls.Add(Me.LblHeaderSub)
        Me.Panel6.Controls.Add(Me.LblHeaderTitle)
        Me.Panel6.Controls.Add(Me.CMDNewPrt)
        Me.Panel6.Controls.Add(Me.CmdDel)
        Me.Panel6.Controls.Add(Me.CmdSave)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(1, 1)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Padding = New System.Windows.Forms.Padding(20, 12, 20, 12)
        Me.Panel6.Size = New System.Drawing.Size(758, 72)
        Me.Panel6.TabIndex = 246
        '
        'LblHeaderSub
        '
        Me.LblHeaderSub.AutoSize = True
        Me.LblHeaderSub.BackColor = System.Drawing.Color.Transparent
        Me.LblHeaderSub.Font = New System.Drawing.Font("Segoe UI", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHeaderSub.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.LblHeaderSub.Location = New System.Drawing.Point(20, 42)
        Me.LblHeaderSub.Name = "LblHeaderSub"
        Me.LblHeaderSub.Size = New System.Drawing.Size(268, 15)
        Me.LblHeaderSub.TabIndex = 387
        Me.LblHeaderSub.Text = "Programmation, confirmation et suivi du patient"
        '
        'LblHeaderTitle
        '
        Me.LblHeaderTitle.AutoSize = True
        Me.LblHeaderTitle.BackColor = System.Drawing.Color.Transparent
        Me.LblHeaderTitle.Font = New System.Drawing.Font("Segoe UI", 14.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHeaderTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.LblHeaderTitle.Location = New System.Drawing.Point(18, 13)
        Me.LblHeaderTitle.Name = "LblHeaderTitle"
        Me.LblHeaderTitle.Size = New System.Drawing.Size(185, 28)
        Me.LblHeaderTitle.TabIndex = 386
        Me.LblHeaderTitle.Text = "Fiche Rendez-vous"
        '
        'CMDNewPrt
        '
        Me.CMDNewPrt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMDNewPrt.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.CMDNewPrt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CMDNewPrt.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CMDNewPrt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CMDNewPrt.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDNewPrt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.CMDNewPrt.Location = New System.Drawing.Point(645, 17)
        Me.CMDNewPrt.Name = "CMDNewPrt"
        Me.CMDNewPrt.Size = New System.Drawing.Size(95, 38)
        Me.CMDNewPrt.TabIndex = 385
        Me.CMDNewPrt.Text = "✕  Fermer"
        Me.CMDNewPrt.UseVisualStyleBackColor = False
        '
        'CmdDel
        '
        Me.CmdDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdDel.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.CmdDel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.CmdDel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDel.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Me.CmdDel.Location = New System.Drawing.Point(520, 17)
        Me.CmdDel.Name = "CmdDel"
        Me.CmdDel.Size = New System.Drawing.Size(115, 38)
        Me.CmdDel.TabIndex = 384
        Me.CmdDel.Text = "🗑️  Supprimer"
        Me.CmdDel.UseVisualStyleBackColor = False
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.FlatAppearance.BorderSize = 0
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.ForeColor = System.Drawing.Color.White
        Me.CmdSave.Location = New System.Drawing.Point(385, 17)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(125, 38)
        Me.CmdSave.TabIndex = 383
        Me.CmdSave.Text = "💾  Enregistrer"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'MenuPatAtt
        '
        Me.MenuPatAtt.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.MenuPatAtt.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuPatAttMed})
        Me.MenuPatAtt.Name = "MenuTRT"
        Me.MenuPatAtt.Size = New System.Drawing.Size(210, 34)
        '
        'MenuPatAttMed
        '
        Me.MenuPatAttMed.Image = CType(resources.GetObject("MenuPatAttMed.Image"), System.Drawing.Image)
        Me.MenuPatAttMed.Name = "MenuPatAttMed"
        Me.MenuPatAttMed.Size = New System.Drawing.Size(209, 30)
        Me.MenuPatAttMed.Text = "Mettre en salle d'attente"
        '
        'BKG1
        '
        '
        'BKG2
        '
        '
        'FrmAddRDV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(760, 720)
        Me.Controls.Add(Me.PnmRDV)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAddRDV"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FENNEDEX Free - Fiche Rendez-vous"
        Me.PnmRDV.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Tab1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.PanelEx3.ResumeLayout(False)
        Me.PanelEx3.PerformLayout()
        Me.PanelBloc.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx2.PerformLayout()
        CType(Me.CmdMotRDV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx4.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.FlexHistoGLB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.C1FlexGridClassic1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.MenuPatAtt.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnmRDV As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Tab1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents PanelEx4 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents TxtTime As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtNotes As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents OpsConfirm As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblMED As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblNH As System.Windows.Forms.Label
    Friend WithEvents lblND As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents LblAgent As System.Windows.Forms.Label
    Friend WithEvents FlexHistoGLB As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents C1FlexGridClassic1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents TxtInfo1 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblbloc As System.Windows.Forms.Label
    Friend WithEvents PanelBloc As DevComponents.DotNetBar.PanelEx
    Friend WithEvents OpsCFRM As System.Windows.Forms.ComboBox
    Friend WithEvents MenuPatAtt As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuPatAttMed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BKG1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BKG2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents TxtInfo4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmdMotRDV As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents CmdDel As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CMDNewPrt As System.Windows.Forms.Button
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents TxtNomPat As System.Windows.Forms.Label
    Friend WithEvents TxtH As System.Windows.Forms.Label
    Friend WithEvents DTRdv As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtNumPat As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Cmd4 As System.Windows.Forms.Button
    Friend WithEvents Cmd3 As System.Windows.Forms.Button
    Friend WithEvents Cmd2 As System.Windows.Forms.Button
    Friend WithEvents Cmd1 As System.Windows.Forms.Button
    Friend WithEvents TxtInfo0 As System.Windows.Forms.Label
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TxtRDV As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents TxtMed As Label
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents TxtNumRDV As Label
    Friend WithEvents LblHeaderTitle As Label
    Friend WithEvents LblHeaderSub As Label
End Class
