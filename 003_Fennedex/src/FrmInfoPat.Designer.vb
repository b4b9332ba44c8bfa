<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmInfoPat
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmInfoPat))
        Me.PanelEx6 = New DevComponents.DotNetBar.PanelEx()
        Me.CmdLock = New System.Windows.Forms.PictureBox()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.TxtAdr = New System.Windows.Forms.ComboBox()
        Me.picCard = New System.Windows.Forms.PictureBox()
        Me.TxtDDN = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.OpsSS2 = New System.Windows.Forms.RadioButton()
        Me.OpsSS1 = New System.Windows.Forms.RadioButton()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.OpsF = New System.Windows.Forms.RadioButton()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.OpsM = New System.Windows.Forms.RadioButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TxtNote = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtDEng = New DevComponents.Editors.DateTimeAdv.DateTimeInput()
        Me.TxtNum = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtTelPerc = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtPerc = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtMail = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtJob = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtTel = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtPat = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.TxtGrp = New System.Windows.Forms.ComboBox()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.TxtMedTrt = New System.Windows.Forms.ComboBox()
        Me.TxtAdrPar2 = New DevComponents.DotNetBar.PanelEx()
        Me.TxtAdrPar = New System.Windows.Forms.ComboBox()
        Me.PanelEx7 = New DevComponents.DotNetBar.PanelEx()
        Me.TxtMotcst = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem2 = New DevComponents.DotNetBar.ButtonItem()
        Me.TT1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TT2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TT3 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ErrMsg = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.MenuCardBio = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CardBioCam = New System.Windows.Forms.ToolStripMenuItem()
        Me.CardBioScan = New System.Windows.Forms.ToolStripMenuItem()
        Me.CardBioFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelEx6.SuspendLayout()
        CType(Me.CmdLock, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx3.SuspendLayout()
        CType(Me.picCard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtDEng, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.TxtAdrPar2.SuspendLayout()
        Me.PanelEx7.SuspendLayout()
        CType(Me.Err, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrMsg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuCardBio.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx6
        '
        Me.PanelEx6.CanvasColor = System.Drawing.Color.Red
        Me.PanelEx6.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx6.Controls.Add(Me.CmdLock)
        Me.PanelEx6.Controls.Add(Me.PanelEx3)
        Me.PanelEx6.Controls.Add(Me.picCard)
        Me.PanelEx6.Controls.Add(Me.TxtDDN)
        Me.PanelEx6.Controls.Add(Me.GroupBox1)
        Me.PanelEx6.Controls.Add(Me.CmdClose)
        Me.PanelEx6.Controls.Add(Me.CmdSave)
        Me.PanelEx6.Controls.Add(Me.OpsF)
        Me.PanelEx6.Controls.Add(Me.PictureBox2)
        Me.PanelEx6.Controls.Add(Me.OpsM)
        Me.PanelEx6.Controls.Add(Me.PictureBox1)
        Me.PanelEx6.Controls.Add(Me.TxtNote)
        Me.PanelEx6.Controls.Add(Me.Label3)
        Me.PanelEx6.Controls.Add(Me.TxtDEng)
        Me.PanelEx6.Controls.Add(Me.TxtNum)
        Me.PanelEx6.Controls.Add(Me.Label1)
        Me.PanelEx6.Controls.Add(Me.Label2)
        Me.PanelEx6.Controls.Add(Me.TxtTelPerc)
        Me.PanelEx6.Controls.Add(Me.Label7)
        Me.PanelEx6.Controls.Add(Me.TxtPerc)
        Me.PanelEx6.Controls.Add(Me.Label8)
        Me.PanelEx6.Controls.Add(Me.TxtMail)
        Me.PanelEx6.Controls.Add(Me.Label6)
        Me.PanelEx6.Controls.Add(Me.TxtJob)
        Me.PanelEx6.Controls.Add(Me.Label5)
        Me.PanelEx6.Controls.Add(Me.Label4)
        Me.PanelEx6.Controls.Add(Me.TxtTel)
        Me.PanelEx6.Controls.Add(Me.Label14)
        Me.PanelEx6.Controls.Add(Me.TxtPat)
        Me.PanelEx6.Controls.Add(Me.Label10)
        Me.PanelEx6.Controls.Add(Me.Label9)
        Me.PanelEx6.Controls.Add(Me.GroupBox2)
        Me.PanelEx6.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx6.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx6.Margin = New System.Windows.Forms.Padding(20)
        Me.PanelEx6.Name = "PanelEx6"
        Me.PanelEx6.Size = New System.Drawing.Size(1047, 572)
        Me.PanelEx6.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx6.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx6.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx6.Style.Border = DevComponents.DotNetBar.eBorderType.MultiFrame
        Me.PanelEx6.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(154, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.PanelEx6.Style.BorderWidth = 20
        Me.PanelEx6.Style.CornerDiameter = 20
        Me.PanelEx6.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx6.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx6.Style.GradientAngle = 90
        Me.PanelEx6.TabIndex = 83
        '
        'CmdLock
        '
        Me.CmdLock.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdLock.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdLock.Location = New System.Drawing.Point(554, 58)
        Me.CmdLock.Name = "CmdLock"
        Me.CmdLock.Size = New System.Drawing.Size(38, 26)
        Me.CmdLock.TabIndex = 266
        Me.CmdLock.TabStop = False
        Me.CmdLock.Tag = "0"
        '
        'PanelEx3
        '
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx3.Controls.Add(Me.TxtAdr)
        Me.PanelEx3.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx3.Location = New System.Drawing.Point(57, 276)
        Me.PanelEx3.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelEx3.Size = New System.Drawing.Size(583, 37)
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx3.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx3.Style.Border = DevComponents.DotNetBar.eBorderType.MultiFrame
        Me.PanelEx3.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        Me.PanelEx3.TabIndex = 214
        Me.PanelEx3.Text = " "
        '
        'TxtAdr
        '
        Me.TxtAdr.BackColor = System.Drawing.Color.White
        Me.TxtAdr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtAdr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TxtAdr.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdr.ForeColor = System.Drawing.Color.Black
        Me.TxtAdr.Location = New System.Drawing.Point(5, 5)
        Me.TxtAdr.Name = "TxtAdr"
        Me.TxtAdr.Size = New System.Drawing.Size(573, 26)
        Me.TxtAdr.TabIndex = 175
        '
        'picCard
        '
        Me.picCard.BackgroundImage = CType(resources.GetObject("picCard.BackgroundImage"), System.Drawing.Image)
        Me.picCard.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picCard.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picCard.Location = New System.Drawing.Point(604, 58)
        Me.picCard.Name = "picCard"
        Me.picCard.Size = New System.Drawing.Size(43, 27)
        Me.picCard.TabIndex = 137
        Me.picCard.TabStop = False
        Me.TT1.SetToolTip(Me.picCard, "Importer automatiquement les données de la carte ")
        '
        'TxtDDN
        '
        Me.TxtDDN.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxtDDN.Border.Class = "TextBoxBorder"
        Me.TxtDDN.Border.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.TxtDDN.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDDN.Location = New System.Drawing.Point(60, 202)
        Me.TxtDDN.Name = "TxtDDN"
        Me.TxtDDN.PreventEnterBeep = True
        Me.TxtDDN.Size = New System.Drawing.Size(201, 34)
        Me.TxtDDN.TabIndex = 136
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.OpsSS2)
        Me.GroupBox1.Controls.Add(Me.OpsSS1)
        Me.GroupBox1.Location = New System.Drawing.Point(656, 390)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(338, 62)
        Me.GroupBox1.TabIndex = 135
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Assurance sociale"
        '
        'OpsSS2
        '
        Me.OpsSS2.AutoSize = True
        Me.OpsSS2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpsSS2.Location = New System.Drawing.Point(90, 21)
        Me.OpsSS2.Name = "OpsSS2"
        Me.OpsSS2.Size = New System.Drawing.Size(54, 22)
        Me.OpsSS2.TabIndex = 136
        Me.OpsSS2.Text = "Non"
        Me.OpsSS2.UseVisualStyleBackColor = True
        '
        'OpsSS1
        '
        Me.OpsSS1.AutoSize = True
        Me.OpsSS1.Checked = True
        Me.OpsSS1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpsSS1.Location = New System.Drawing.Point(16, 21)
        Me.OpsSS1.Name = "OpsSS1"
        Me.OpsSS1.Size = New System.Drawing.Size(49, 22)
        Me.OpsSS1.TabIndex = 135
        Me.OpsSS1.TabStop = True
        Me.OpsSS1.Text = "Oui"
        Me.OpsSS1.UseVisualStyleBackColor = True
        '
        'CmdClose
        '
        Me.CmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.CmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdClose.ForeColor = System.Drawing.Color.White
        Me.CmdClose.Location = New System.Drawing.Point(656, 480)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(161, 42)
        Me.CmdClose.TabIndex = 125
        Me.CmdClose.Text = "Fermer"
        Me.CmdClose.UseVisualStyleBackColor = False
        '
        'CmdSave
        '
        Me.CmdSave.BackColor = System.Drawing.Color.Green
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.ForeColor = System.Drawing.Color.White
        Me.CmdSave.Location = New System.Drawing.Point(838, 480)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(156, 42)
        Me.CmdSave.TabIndex = 124
        Me.CmdSave.Text = "Sauvegarder"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'OpsF
        '
        Me.OpsF.AutoSize = True
        Me.OpsF.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpsF.Location = New System.Drawing.Point(607, 142)
        Me.OpsF.Name = "OpsF"
        Me.OpsF.Size = New System.Drawing.Size(14, 13)
        Me.OpsF.TabIndex = 98
        Me.OpsF.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImage = CType(resources.GetObject("PictureBox2.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox2.Location = New System.Drawing.Point(622, 133)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(25, 31)
        Me.PictureBox2.TabIndex = 123
        Me.PictureBox2.TabStop = False
        '
        'OpsM
        '
        Me.OpsM.AutoSize = True
        Me.OpsM.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpsM.Location = New System.Drawing.Point(560, 142)
        Me.OpsM.Name = "OpsM"
        Me.OpsM.Size = New System.Drawing.Size(14, 13)
        Me.OpsM.TabIndex = 97
        Me.OpsM.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Location = New System.Drawing.Point(573, 133)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(30, 31)
        Me.PictureBox1.TabIndex = 122
        Me.PictureBox1.TabStop = False
        '
        'TxtNote
        '
        Me.TxtNote.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxtNote.Border.Class = "TextBoxBorder"
        Me.TxtNote.Border.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.TxtNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNote.Location = New System.Drawing.Point(57, 480)
        Me.TxtNote.Multiline = True
        Me.TxtNote.Name = "TxtNote"
        Me.TxtNote.PreventEnterBeep = True
        Me.TxtNote.Size = New System.Drawing.Size(583, 42)
        Me.TxtNote.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(252, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(167, 20)
        Me.Label3.TabIndex = 116
        Me.Label3.Text = "Date d'enregistrement"
        '
        'TxtDEng
        '
        '
        '
        '
        Me.TxtDEng.BackgroundStyle.BackColor = System.Drawing.Color.White
        Me.TxtDEng.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.TxtDEng.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        '
        '
        '
        Me.TxtDEng.ButtonDropDown.Shortcut = DevComponents.DotNetBar.eShortcut.AltDownArrow
        Me.TxtDEng.ButtonDropDown.Visible = True
        Me.TxtDEng.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDEng.ForeColor = System.Drawing.Color.Black
        Me.TxtDEng.IsPopupCalendarOpen = False
        Me.TxtDEng.Location = New System.Drawing.Point(422, 58)
        Me.TxtDEng.MinDate = New Date(2020, 1, 1, 0, 0, 0, 0)
        '
        '
        '
        '
        '
        '
        Me.TxtDEng.MonthCalendar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TxtDEng.MonthCalendar.CommandsBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TxtDEng.MonthCalendar.DisplayMonth = New Date(2022, 10, 1, 0, 0, 0, 0)
        '
        '
        '
        Me.TxtDEng.MonthCalendar.NavigationBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxtDEng.Name = "TxtDEng"
        Me.TxtDEng.Size = New System.Drawing.Size(122, 26)
        Me.TxtDEng.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.TxtDEng.TabIndex = 115
        '
        'TxtNum
        '
        Me.TxtNum.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxtNum.Border.Class = "TextBoxBorder"
        Me.TxtNum.Border.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.TxtNum.Enabled = False
        Me.TxtNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNum.Location = New System.Drawing.Point(140, 52)
        Me.TxtNum.Margin = New System.Windows.Forms.Padding(0)
        Me.TxtNum.Name = "TxtNum"
        Me.TxtNum.PreventEnterBeep = True
        Me.TxtNum.Size = New System.Drawing.Size(100, 34)
        Me.TxtNum.TabIndex = 114
        Me.TxtNum.Tag = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(58, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 20)
        Me.Label1.TabIndex = 113
        Me.Label1.Text = "Dossier n°"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(55, 460)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 20)
        Me.Label2.TabIndex = 108
        Me.Label2.Text = "Notes"
        '
        'TxtTelPerc
        '
        Me.TxtTelPerc.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxtTelPerc.Border.Class = "TextBoxBorder"
        Me.TxtTelPerc.Border.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.TxtTelPerc.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTelPerc.Location = New System.Drawing.Point(336, 410)
        Me.TxtTelPerc.Multiline = True
        Me.TxtTelPerc.Name = "TxtTelPerc"
        Me.TxtTelPerc.PreventEnterBeep = True
        Me.TxtTelPerc.Size = New System.Drawing.Size(304, 42)
        Me.TxtTelPerc.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(333, 390)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(163, 20)
        Me.Label7.TabIndex = 106
        Me.Label7.Text = "N° mobile du contacte"
        '
        'TxtPerc
        '
        Me.TxtPerc.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxtPerc.Border.Class = "TextBoxBorder"
        Me.TxtPerc.Border.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.TxtPerc.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPerc.Location = New System.Drawing.Point(57, 410)
        Me.TxtPerc.Multiline = True
        Me.TxtPerc.Name = "TxtPerc"
        Me.TxtPerc.PreventEnterBeep = True
        Me.TxtPerc.Size = New System.Drawing.Size(256, 42)
        Me.TxtPerc.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(55, 390)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(161, 20)
        Me.Label8.TabIndex = 104
        Me.Label8.Text = "Personne à contacter"
        '
        'TxtMail
        '
        Me.TxtMail.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxtMail.Border.Class = "TextBoxBorder"
        Me.TxtMail.Border.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.TxtMail.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMail.Location = New System.Drawing.Point(336, 339)
        Me.TxtMail.Multiline = True
        Me.TxtMail.Name = "TxtMail"
        Me.TxtMail.PreventEnterBeep = True
        Me.TxtMail.Size = New System.Drawing.Size(304, 42)
        Me.TxtMail.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(333, 320)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 20)
        Me.Label6.TabIndex = 102
        Me.Label6.Text = "Adresse mail"
        '
        'TxtJob
        '
        Me.TxtJob.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxtJob.Border.Class = "TextBoxBorder"
        Me.TxtJob.Border.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.TxtJob.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtJob.Location = New System.Drawing.Point(60, 340)
        Me.TxtJob.Multiline = True
        Me.TxtJob.Name = "TxtJob"
        Me.TxtJob.PreventEnterBeep = True
        Me.TxtJob.Size = New System.Drawing.Size(256, 42)
        Me.TxtJob.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(58, 320)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 20)
        Me.Label5.TabIndex = 100
        Me.Label5.Text = "Fonction"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(55, 250)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 20)
        Me.Label4.TabIndex = 99
        Me.Label4.Text = "Adresse"
        '
        'TxtTel
        '
        Me.TxtTel.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxtTel.Border.Class = "TextBoxBorder"
        Me.TxtTel.Border.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.TxtTel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTel.Location = New System.Drawing.Point(280, 201)
        Me.TxtTel.Name = "TxtTel"
        Me.TxtTel.PreventEnterBeep = True
        Me.TxtTel.Size = New System.Drawing.Size(360, 34)
        Me.TxtTel.TabIndex = 2
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(276, 179)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(115, 20)
        Me.Label14.TabIndex = 76
        Me.Label14.Text = "Numéro mobile"
        '
        'TxtPat
        '
        Me.TxtPat.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxtPat.Border.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.TxtPat.Border.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.TxtPat.Border.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.TxtPat.Border.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.TxtPat.Border.Class = "TextBoxBorder"
        Me.TxtPat.Border.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.TxtPat.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPat.Location = New System.Drawing.Point(57, 131)
        Me.TxtPat.Name = "TxtPat"
        Me.TxtPat.PreventEnterBeep = True
        Me.TxtPat.Size = New System.Drawing.Size(487, 34)
        Me.TxtPat.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(55, 180)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(142, 20)
        Me.Label10.TabIndex = 66
        Me.Label10.Text = "Date de naissance"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(58, 110)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 20)
        Me.Label9.TabIndex = 65
        Me.Label9.Text = "Patient"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PanelEx2)
        Me.GroupBox2.Controls.Add(Me.PanelEx1)
        Me.GroupBox2.Controls.Add(Me.TxtAdrPar2)
        Me.GroupBox2.Controls.Add(Me.PanelEx7)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.749999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(656, 43)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(10)
        Me.GroupBox2.Size = New System.Drawing.Size(338, 345)
        Me.GroupBox2.TabIndex = 63
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Informations cliniques  "
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx2.Controls.Add(Me.TxtGrp)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Location = New System.Drawing.Point(16, 278)
        Me.PanelEx2.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelEx2.Size = New System.Drawing.Size(309, 37)
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx2.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.MultiFrame
        Me.PanelEx2.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.TabIndex = 218
        Me.PanelEx2.Text = " "
        '
        'TxtGrp
        '
        Me.TxtGrp.BackColor = System.Drawing.Color.White
        Me.TxtGrp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtGrp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TxtGrp.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGrp.ForeColor = System.Drawing.Color.Black
        Me.TxtGrp.Location = New System.Drawing.Point(5, 5)
        Me.TxtGrp.Name = "TxtGrp"
        Me.TxtGrp.Size = New System.Drawing.Size(299, 26)
        Me.TxtGrp.TabIndex = 175
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.TxtMedTrt)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Location = New System.Drawing.Point(16, 204)
        Me.PanelEx1.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelEx1.Size = New System.Drawing.Size(309, 37)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx1.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.MultiFrame
        Me.PanelEx1.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 214
        Me.PanelEx1.Text = " "
        '
        'TxtMedTrt
        '
        Me.TxtMedTrt.BackColor = System.Drawing.Color.White
        Me.TxtMedTrt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtMedTrt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TxtMedTrt.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMedTrt.ForeColor = System.Drawing.Color.Black
        Me.TxtMedTrt.Location = New System.Drawing.Point(5, 5)
        Me.TxtMedTrt.Name = "TxtMedTrt"
        Me.TxtMedTrt.Size = New System.Drawing.Size(299, 26)
        Me.TxtMedTrt.TabIndex = 175
        '
        'TxtAdrPar2
        '
        Me.TxtAdrPar2.CanvasColor = System.Drawing.SystemColors.Control
        Me.TxtAdrPar2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.TxtAdrPar2.Controls.Add(Me.TxtAdrPar)
        Me.TxtAdrPar2.DisabledBackColor = System.Drawing.Color.Empty
        Me.TxtAdrPar2.Location = New System.Drawing.Point(16, 135)
        Me.TxtAdrPar2.Margin = New System.Windows.Forms.Padding(300)
        Me.TxtAdrPar2.Name = "TxtAdrPar2"
        Me.TxtAdrPar2.Padding = New System.Windows.Forms.Padding(5)
        Me.TxtAdrPar2.Size = New System.Drawing.Size(309, 37)
        Me.TxtAdrPar2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.TxtAdrPar2.Style.BackColor1.Color = System.Drawing.Color.White
        Me.TxtAdrPar2.Style.BackColor2.Color = System.Drawing.Color.White
        Me.TxtAdrPar2.Style.Border = DevComponents.DotNetBar.eBorderType.MultiFrame
        Me.TxtAdrPar2.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.TxtAdrPar2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.TxtAdrPar2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.TxtAdrPar2.Style.GradientAngle = 90
        Me.TxtAdrPar2.TabIndex = 210
        Me.TxtAdrPar2.Text = " "
        '
        'TxtAdrPar
        '
        Me.TxtAdrPar.BackColor = System.Drawing.Color.White
        Me.TxtAdrPar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtAdrPar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TxtAdrPar.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdrPar.ForeColor = System.Drawing.Color.Black
        Me.TxtAdrPar.Location = New System.Drawing.Point(5, 5)
        Me.TxtAdrPar.Name = "TxtAdrPar"
        Me.TxtAdrPar.Size = New System.Drawing.Size(299, 26)
        Me.TxtAdrPar.TabIndex = 175
        '
        'PanelEx7
        '
        Me.PanelEx7.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx7.Controls.Add(Me.TxtMotcst)
        Me.PanelEx7.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx7.Location = New System.Drawing.Point(16, 65)
        Me.PanelEx7.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx7.Name = "PanelEx7"
        Me.PanelEx7.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelEx7.Size = New System.Drawing.Size(309, 37)
        Me.PanelEx7.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx7.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx7.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx7.Style.Border = DevComponents.DotNetBar.eBorderType.MultiFrame
        Me.PanelEx7.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx7.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx7.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx7.Style.GradientAngle = 90
        Me.PanelEx7.TabIndex = 206
        Me.PanelEx7.Text = " "
        '
        'TxtMotcst
        '
        Me.TxtMotcst.BackColor = System.Drawing.Color.White
        Me.TxtMotcst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtMotcst.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TxtMotcst.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMotcst.ForeColor = System.Drawing.Color.Black
        Me.TxtMotcst.Location = New System.Drawing.Point(5, 5)
        Me.TxtMotcst.Name = "TxtMotcst"
        Me.TxtMotcst.Size = New System.Drawing.Size(299, 26)
        Me.TxtMotcst.TabIndex = 175
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.749999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(13, 254)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 16)
        Me.Label11.TabIndex = 95
        Me.Label11.Text = "Groupe"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.749999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(13, 184)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(102, 16)
        Me.Label19.TabIndex = 89
        Me.Label19.Text = "Médecin traitant"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.749999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(10, 114)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(82, 16)
        Me.Label18.TabIndex = 88
        Me.Label18.Text = "Adressé par"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.749999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(13, 44)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(129, 16)
        Me.Label17.TabIndex = 87
        Me.Label17.Text = "Motif de consultation"
        '
        'ButtonItem1
        '
        Me.ButtonItem1.GlobalItem = False
        Me.ButtonItem1.Name = "ButtonItem1"
        '
        'ButtonItem2
        '
        Me.ButtonItem2.GlobalItem = False
        Me.ButtonItem2.Name = "ButtonItem2"
        '
        'Err
        '
        Me.Err.ContainerControl = Me
        '
        'ErrMsg
        '
        Me.ErrMsg.ContainerControl = Me
        '
        'MenuCardBio
        '
        Me.MenuCardBio.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuCardBio.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CardBioCam, Me.CardBioScan, Me.CardBioFile})
        Me.MenuCardBio.Name = "MenuTRT"
        Me.MenuCardBio.Size = New System.Drawing.Size(130, 70)
        '
        'CardBioCam
        '
        Me.CardBioCam.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.749999!)
        Me.CardBioCam.Name = "CardBioCam"
        Me.CardBioCam.Size = New System.Drawing.Size(129, 22)
        Me.CardBioCam.Text = "Camera"
        '
        'CardBioScan
        '
        Me.CardBioScan.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.749999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CardBioScan.Name = "CardBioScan"
        Me.CardBioScan.Size = New System.Drawing.Size(129, 22)
        Me.CardBioScan.Text = "Scan"
        '
        'CardBioFile
        '
        Me.CardBioFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.749999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CardBioFile.Name = "CardBioFile"
        Me.CardBioFile.Size = New System.Drawing.Size(129, 22)
        Me.CardBioFile.Text = "Parcourir"
        '
        'ListIcons
        '
        Me.ListIcons.ImageStream = CType(resources.GetObject("ListIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ListIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ListIcons.Images.SetKeyName(0, "lock-keyhole-open.png")
        Me.ListIcons.Images.SetKeyName(1, "lock-keyhole.png")
        '
        'FrmInfoPat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Red
        Me.ClientSize = New System.Drawing.Size(1047, 572)
        Me.Controls.Add(Me.PanelEx6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmInfoPat"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FENNEDEX Free - Fiche Patient"
        Me.PanelEx6.ResumeLayout(False)
        Me.PanelEx6.PerformLayout()
        CType(Me.CmdLock, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx3.ResumeLayout(False)
        CType(Me.picCard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtDEng, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.TxtAdrPar2.ResumeLayout(False)
        Me.PanelEx7.ResumeLayout(False)
        CType(Me.Err, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrMsg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuCardBio.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx6 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents TxtTel As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label14 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents TxtTelPerc As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label7 As Label
    Friend WithEvents TxtPerc As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label8 As Label
    Friend WithEvents TxtMail As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label6 As Label
    Friend WithEvents TxtJob As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents OpsF As RadioButton
    Friend WithEvents OpsM As RadioButton
    Friend WithEvents Label2 As Label
    Friend WithEvents ButtonItem2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Label11 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents TxtDEng As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents TxtNum As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label1 As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents TxtNote As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents CmdSave As Button
    Friend WithEvents CmdClose As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents OpsSS2 As RadioButton
    Friend WithEvents OpsSS1 As RadioButton
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents TxtGrp As ComboBox
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents TxtMedTrt As ComboBox
    Friend WithEvents TxtAdrPar2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents TxtAdrPar As ComboBox
    Friend WithEvents PanelEx7 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents TxtMotcst As ComboBox
    Friend WithEvents TT1 As ToolTip
    Friend WithEvents TT2 As ToolTip
    Friend WithEvents TT3 As ToolTip
    Friend WithEvents Err As ErrorProvider
    Friend WithEvents ErrMsg As ErrorProvider
    Friend WithEvents picCard As PictureBox
    Friend WithEvents MenuCardBio As ContextMenuStrip
    Friend WithEvents CardBioCam As ToolStripMenuItem
    Friend WithEvents CardBioScan As ToolStripMenuItem
    Friend WithEvents CardBioFile As ToolStripMenuItem
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents TxtAdr As ComboBox
    Friend WithEvents CmdLock As PictureBox
    Private WithEvents ListIcons As ImageList
    Public WithEvents TxtPat As DevComponents.DotNetBar.Controls.TextBoxX
    Public WithEvents TxtDDN As DevComponents.DotNetBar.Controls.TextBoxX
End Class
