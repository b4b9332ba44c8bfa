<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmMiniCFG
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMiniCFG))
        Me.PanelEx18 = New DevComponents.DotNetBar.PanelEx()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtTKMrgLeft = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TxtTKMrgTop = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.TxtTKPrinter = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.OpsPrintCB = New System.Windows.Forms.RadioButton()
        Me.OpsPrintTK = New System.Windows.Forms.RadioButton()
        Me.OpsPrintA5 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtLogoH = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TxtLogoW = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtA5MrgLeft = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TxtA5MrgTop = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.TxtA5Printer = New System.Windows.Forms.ComboBox()
        Me.PanelEx5 = New DevComponents.DotNetBar.PanelEx()
        Me.TxtCBPrinter = New System.Windows.Forms.ComboBox()
        Me.PanelEx10 = New DevComponents.DotNetBar.PanelEx()
        Me.TxtA4Printer = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.Cfg9 = New System.Windows.Forms.PictureBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ImgOnOff = New System.Windows.Forms.ImageList(Me.components)
        Me.CmdSave = New DevComponents.DotNetBar.PanelEx()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelEx18.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.PanelEx3.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.PanelEx5.SuspendLayout()
        Me.PanelEx10.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        CType(Me.Cfg9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx18
        '
        Me.PanelEx18.CanvasColor = System.Drawing.Color.Gainsboro
        Me.PanelEx18.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.PanelEx18.Controls.Add(Me.GroupBox4)
        Me.PanelEx18.Controls.Add(Me.GroupBox3)
        Me.PanelEx18.Controls.Add(Me.GroupBox2)
        Me.PanelEx18.Controls.Add(Me.GroupBox1)
        Me.PanelEx18.Controls.Add(Me.PanelEx5)
        Me.PanelEx18.Controls.Add(Me.PanelEx10)
        Me.PanelEx18.Controls.Add(Me.Label4)
        Me.PanelEx18.Controls.Add(Me.Label2)
        Me.PanelEx18.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx18.Location = New System.Drawing.Point(3, 3)
        Me.PanelEx18.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelEx18.Name = "PanelEx18"
        Me.PanelEx18.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelEx18.Size = New System.Drawing.Size(519, 339)
        Me.PanelEx18.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx18.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PanelEx18.Style.BackColor2.Color = System.Drawing.Color.WhiteSmoke
        Me.PanelEx18.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx18.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.PanelEx18.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PanelEx18.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx18.Style.GradientAngle = 90
        Me.PanelEx18.TabIndex = 226
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.TxtTKMrgLeft)
        Me.GroupBox4.Controls.Add(Me.TxtTKMrgTop)
        Me.GroupBox4.Controls.Add(Me.PanelEx3)
        Me.GroupBox4.Location = New System.Drawing.Point(265, 10)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(240, 136)
        Me.GroupBox4.TabIndex = 1044
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Imprimante reçus (80mm)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(109, 21)
        Me.Label3.TabIndex = 1041
        Me.Label3.Text = "Marge gauche"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(123, 66)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 21)
        Me.Label5.TabIndex = 1042
        Me.Label5.Text = "Marge haute"
        '
        'TxtTKMrgLeft
        '
        Me.TxtTKMrgLeft.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxtTKMrgLeft.Border.BackColor = System.Drawing.Color.White
        Me.TxtTKMrgLeft.Border.Class = "TextBoxBorder"
        Me.TxtTKMrgLeft.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxtTKMrgLeft.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTKMrgLeft.Location = New System.Drawing.Point(10, 91)
        Me.TxtTKMrgLeft.Name = "TxtTKMrgLeft"
        Me.TxtTKMrgLeft.PreventEnterBeep = True
        Me.TxtTKMrgLeft.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtTKMrgLeft.Size = New System.Drawing.Size(98, 37)
        Me.TxtTKMrgLeft.TabIndex = 1043
        Me.TxtTKMrgLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTKMrgTop
        '
        Me.TxtTKMrgTop.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxtTKMrgTop.Border.BackColor = System.Drawing.Color.White
        Me.TxtTKMrgTop.Border.Class = "TextBoxBorder"
        Me.TxtTKMrgTop.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxtTKMrgTop.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTKMrgTop.Location = New System.Drawing.Point(134, 93)
        Me.TxtTKMrgTop.Name = "TxtTKMrgTop"
        Me.TxtTKMrgTop.PreventEnterBeep = True
        Me.TxtTKMrgTop.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtTKMrgTop.Size = New System.Drawing.Size(98, 37)
        Me.TxtTKMrgTop.TabIndex = 1044
        Me.TxtTKMrgTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelEx3
        '
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.PanelEx3.Controls.Add(Me.TxtTKPrinter)
        Me.PanelEx3.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx3.Location = New System.Drawing.Point(11, 30)
        Me.PanelEx3.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelEx3.Size = New System.Drawing.Size(221, 37)
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx3.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx3.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        Me.PanelEx3.TabIndex = 229
        Me.PanelEx3.Text = " "
        '
        'TxtTKPrinter
        '
        Me.TxtTKPrinter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.TxtTKPrinter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.TxtTKPrinter.BackColor = System.Drawing.Color.White
        Me.TxtTKPrinter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtTKPrinter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TxtTKPrinter.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTKPrinter.Location = New System.Drawing.Point(5, 5)
        Me.TxtTKPrinter.Name = "TxtTKPrinter"
        Me.TxtTKPrinter.Size = New System.Drawing.Size(211, 28)
        Me.TxtTKPrinter.TabIndex = 1001
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.OpsPrintCB)
        Me.GroupBox3.Controls.Add(Me.OpsPrintTK)
        Me.GroupBox3.Controls.Add(Me.OpsPrintA5)
        Me.GroupBox3.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.GroupBox3.Location = New System.Drawing.Point(259, 210)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(246, 117)
        Me.GroupBox3.TabIndex = 1034
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Ticket de caisse"
        '
        'OpsPrintCB
        '
        Me.OpsPrintCB.AutoSize = True
        Me.OpsPrintCB.Location = New System.Drawing.Point(17, 77)
        Me.OpsPrintCB.Name = "OpsPrintCB"
        Me.OpsPrintCB.Size = New System.Drawing.Size(165, 25)
        Me.OpsPrintCB.TabIndex = 2
        Me.OpsPrintCB.Text = "Code Barre (50mm)"
        Me.OpsPrintCB.UseVisualStyleBackColor = True
        '
        'OpsPrintTK
        '
        Me.OpsPrintTK.AutoSize = True
        Me.OpsPrintTK.Location = New System.Drawing.Point(17, 52)
        Me.OpsPrintTK.Name = "OpsPrintTK"
        Me.OpsPrintTK.Size = New System.Drawing.Size(128, 25)
        Me.OpsPrintTK.TabIndex = 1
        Me.OpsPrintTK.Text = "Ticket (80mm)"
        Me.OpsPrintTK.UseVisualStyleBackColor = True
        '
        'OpsPrintA5
        '
        Me.OpsPrintA5.AutoSize = True
        Me.OpsPrintA5.Checked = True
        Me.OpsPrintA5.Location = New System.Drawing.Point(17, 28)
        Me.OpsPrintA5.Name = "OpsPrintA5"
        Me.OpsPrintA5.Size = New System.Drawing.Size(47, 25)
        Me.OpsPrintA5.TabIndex = 0
        Me.OpsPrintA5.TabStop = True
        Me.OpsPrintA5.Text = "A5"
        Me.OpsPrintA5.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.TxtLogoH)
        Me.GroupBox2.Controls.Add(Me.TxtLogoW)
        Me.GroupBox2.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 210)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(246, 117)
        Me.GroupBox2.TabIndex = 1024
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Logo"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(6, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(99, 21)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Largeur logo"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(124, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(101, 21)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Hauteur logo"
        '
        'TxtLogoH
        '
        Me.TxtLogoH.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxtLogoH.Border.BackColor = System.Drawing.Color.White
        Me.TxtLogoH.Border.Class = "TextBoxBorder"
        Me.TxtLogoH.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxtLogoH.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLogoH.Location = New System.Drawing.Point(125, 49)
        Me.TxtLogoH.Name = "TxtLogoH"
        Me.TxtLogoH.PreventEnterBeep = True
        Me.TxtLogoH.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtLogoH.Size = New System.Drawing.Size(98, 37)
        Me.TxtLogoH.TabIndex = 1009
        Me.TxtLogoH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtLogoW
        '
        Me.TxtLogoW.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxtLogoW.Border.BackColor = System.Drawing.Color.White
        Me.TxtLogoW.Border.Class = "TextBoxBorder"
        Me.TxtLogoW.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxtLogoW.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLogoW.Location = New System.Drawing.Point(7, 49)
        Me.TxtLogoW.Name = "TxtLogoW"
        Me.TxtLogoW.PreventEnterBeep = True
        Me.TxtLogoW.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtLogoW.Size = New System.Drawing.Size(98, 37)
        Me.TxtLogoW.TabIndex = 1008
        Me.TxtLogoW.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.TxtA5MrgLeft)
        Me.GroupBox1.Controls.Add(Me.TxtA5MrgTop)
        Me.GroupBox1.Controls.Add(Me.PanelEx2)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(246, 136)
        Me.GroupBox1.TabIndex = 1022
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Imprimante A5"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(11, 66)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(109, 21)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Marge gauche"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(128, 66)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(98, 21)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Marge haute"
        '
        'TxtA5MrgLeft
        '
        Me.TxtA5MrgLeft.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxtA5MrgLeft.Border.BackColor = System.Drawing.Color.White
        Me.TxtA5MrgLeft.Border.Class = "TextBoxBorder"
        Me.TxtA5MrgLeft.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxtA5MrgLeft.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtA5MrgLeft.Location = New System.Drawing.Point(15, 91)
        Me.TxtA5MrgLeft.Name = "TxtA5MrgLeft"
        Me.TxtA5MrgLeft.PreventEnterBeep = True
        Me.TxtA5MrgLeft.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtA5MrgLeft.Size = New System.Drawing.Size(98, 37)
        Me.TxtA5MrgLeft.TabIndex = 1006
        Me.TxtA5MrgLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtA5MrgTop
        '
        Me.TxtA5MrgTop.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxtA5MrgTop.Border.BackColor = System.Drawing.Color.White
        Me.TxtA5MrgTop.Border.Class = "TextBoxBorder"
        Me.TxtA5MrgTop.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxtA5MrgTop.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtA5MrgTop.Location = New System.Drawing.Point(132, 91)
        Me.TxtA5MrgTop.Name = "TxtA5MrgTop"
        Me.TxtA5MrgTop.PreventEnterBeep = True
        Me.TxtA5MrgTop.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtA5MrgTop.Size = New System.Drawing.Size(98, 37)
        Me.TxtA5MrgTop.TabIndex = 1007
        Me.TxtA5MrgTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelEx2
        '
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.PanelEx2.Controls.Add(Me.TxtA5Printer)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Location = New System.Drawing.Point(10, 30)
        Me.PanelEx2.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelEx2.Size = New System.Drawing.Size(221, 37)
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx2.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.TabIndex = 225
        Me.PanelEx2.Text = " "
        '
        'TxtA5Printer
        '
        Me.TxtA5Printer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.TxtA5Printer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.TxtA5Printer.BackColor = System.Drawing.Color.White
        Me.TxtA5Printer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtA5Printer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TxtA5Printer.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtA5Printer.Location = New System.Drawing.Point(5, 5)
        Me.TxtA5Printer.Name = "TxtA5Printer"
        Me.TxtA5Printer.Size = New System.Drawing.Size(211, 28)
        Me.TxtA5Printer.TabIndex = 1001
        '
        'PanelEx5
        '
        Me.PanelEx5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.PanelEx5.Controls.Add(Me.TxtCBPrinter)
        Me.PanelEx5.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx5.Location = New System.Drawing.Point(276, 171)
        Me.PanelEx5.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx5.Name = "PanelEx5"
        Me.PanelEx5.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelEx5.Size = New System.Drawing.Size(218, 37)
        Me.PanelEx5.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx5.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx5.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx5.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx5.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx5.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PanelEx5.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx5.Style.GradientAngle = 90
        Me.PanelEx5.TabIndex = 237
        Me.PanelEx5.Text = " "
        '
        'TxtCBPrinter
        '
        Me.TxtCBPrinter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.TxtCBPrinter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.TxtCBPrinter.BackColor = System.Drawing.Color.White
        Me.TxtCBPrinter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtCBPrinter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TxtCBPrinter.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCBPrinter.Location = New System.Drawing.Point(5, 5)
        Me.TxtCBPrinter.Name = "TxtCBPrinter"
        Me.TxtCBPrinter.Size = New System.Drawing.Size(208, 28)
        Me.TxtCBPrinter.TabIndex = 1001
        '
        'PanelEx10
        '
        Me.PanelEx10.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.PanelEx10.Controls.Add(Me.TxtA4Printer)
        Me.PanelEx10.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx10.Location = New System.Drawing.Point(9, 171)
        Me.PanelEx10.Margin = New System.Windows.Forms.Padding(300)
        Me.PanelEx10.Name = "PanelEx10"
        Me.PanelEx10.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelEx10.Size = New System.Drawing.Size(230, 37)
        Me.PanelEx10.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx10.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx10.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelEx10.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx10.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.PanelEx10.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PanelEx10.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx10.Style.GradientAngle = 90
        Me.PanelEx10.TabIndex = 218
        Me.PanelEx10.Text = " "
        '
        'TxtA4Printer
        '
        Me.TxtA4Printer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.TxtA4Printer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.TxtA4Printer.BackColor = System.Drawing.Color.White
        Me.TxtA4Printer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtA4Printer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TxtA4Printer.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtA4Printer.Location = New System.Drawing.Point(5, 5)
        Me.TxtA4Printer.Name = "TxtA4Printer"
        Me.TxtA4Printer.Size = New System.Drawing.Size(220, 28)
        Me.TxtA4Printer.TabIndex = 1001
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(271, 149)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(223, 21)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Imprimante étiquettes (50mm)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 149)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 21)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Imprimante A4"
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.Color.Gainsboro
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.PanelEx1.Controls.Add(Me.Cfg9)
        Me.PanelEx1.Controls.Add(Me.Label18)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Location = New System.Drawing.Point(13, 9)
        Me.PanelEx1.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelEx1.Size = New System.Drawing.Size(509, 77)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PanelEx1.Style.BackColor2.Color = System.Drawing.Color.WhiteSmoke
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.PanelEx1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 230
        '
        'Cfg9
        '
        Me.Cfg9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Cfg9.Image = CType(resources.GetObject("Cfg9.Image"), System.Drawing.Image)
        Me.Cfg9.Location = New System.Drawing.Point(8, 18)
        Me.Cfg9.Name = "Cfg9"
        Me.Cfg9.Size = New System.Drawing.Size(53, 35)
        Me.Cfg9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Cfg9.TabIndex = 425
        Me.Cfg9.TabStop = False
        Me.Cfg9.Tag = "1"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(66, 26)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(107, 21)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "Mode sombre"
        '
        'ImgOnOff
        '
        Me.ImgOnOff.ImageStream = CType(resources.GetObject("ImgOnOff.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgOnOff.TransparentColor = System.Drawing.Color.Transparent
        Me.ImgOnOff.Images.SetKeyName(0, "toggle-button (1).png")
        Me.ImgOnOff.Images.SetKeyName(1, "toggle-button.png")
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSave.CanvasColor = System.Drawing.SystemColors.Control
        Me.CmdSave.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.DisabledBackColor = System.Drawing.Color.Empty
        Me.CmdSave.Location = New System.Drawing.Point(382, 393)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(139, 42)
        Me.CmdSave.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.CmdSave.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.CmdSave.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.CmdSave.Style.Border = DevComponents.DotNetBar.eBorderType.Sunken
        Me.CmdSave.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.CmdSave.Style.BorderWidth = 2
        Me.CmdSave.Style.CornerDiameter = 10
        Me.CmdSave.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CmdSave.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.Style.ForeColor.Color = System.Drawing.Color.White
        Me.CmdSave.Style.GradientAngle = 90
        Me.CmdSave.TabIndex = 234
        Me.CmdSave.Text = "Enregistrer"
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TabControl1.ItemSize = New System.Drawing.Size(120, 29)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(533, 387)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 244
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.PanelEx18)
        Me.TabPage1.Location = New System.Drawing.Point(4, 33)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(525, 350)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Impression"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.PanelEx1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 33)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(525, 350)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Affichage"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 33)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(525, 350)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Connexion"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(201, 21)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Adresse IP du Smartphone :"
        '
        'FrmMiniCFG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(533, 437)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrmMiniCFG"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 0, 50)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FENNEDEX Free - Configuration"
        Me.PanelEx18.ResumeLayout(False)
        Me.PanelEx18.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.PanelEx3.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx5.ResumeLayout(False)
        Me.PanelEx10.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx1.PerformLayout()
        CType(Me.Cfg9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents PanelEx18 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label2 As Label
    Private WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Label18 As Label
    Private WithEvents PanelEx5 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents TxtCBPrinter As ComboBox
    Private WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents TxtTKPrinter As ComboBox
    Private WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents TxtA5Printer As ComboBox
    Private WithEvents PanelEx10 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents TxtA4Printer As ComboBox
    Private WithEvents TxtLogoH As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents TxtLogoW As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents TxtA5MrgTop As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents TxtA5MrgLeft As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Cfg9 As PictureBox
    Private WithEvents ImgOnOff As ImageList
    Private WithEvents CmdSave As DevComponents.DotNetBar.PanelEx
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents OpsPrintCB As RadioButton
    Friend WithEvents OpsPrintTK As RadioButton
    Friend WithEvents OpsPrintA5 As RadioButton
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label5 As Label
    Private WithEvents TxtTKMrgLeft As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents TxtTKMrgTop As DevComponents.DotNetBar.Controls.TextBoxX
End Class
