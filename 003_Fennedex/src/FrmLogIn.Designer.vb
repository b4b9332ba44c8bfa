<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmLogIN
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmLogIN))
        Me.PN1 = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblChangePWD = New System.Windows.Forms.Label()
        Me.CmdUsers = New System.Windows.Forms.PictureBox()
        Me.CmdConnect = New DevComponents.DotNetBar.ButtonX()
        Me.PassV = New System.Windows.Forms.PictureBox()
        Me.PicEyes = New System.Windows.Forms.PictureBox()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.TxtPwd = New System.Windows.Forms.TextBox()
        Me.TxtUser = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ListIMG = New System.Windows.Forms.ImageList(Me.components)
        Me.PicCon = New System.Windows.Forms.Button()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.PicLgo = New System.Windows.Forms.PictureBox()
        Me.ImgList = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuUsers = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CmdCheck = New System.Windows.Forms.Button()
        Me.PN2 = New System.Windows.Forms.Panel()
        Me.TxtC2 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TxtC1 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TxtC0 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.CmdSavePWD = New DevComponents.DotNetBar.PanelEx()
        Me.CmdCancel = New DevComponents.DotNetBar.PanelEx()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PN1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmdUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PassV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicEyes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLgo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PN2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PN1
        '
        Me.PN1.BackColor = System.Drawing.Color.Transparent
        Me.PN1.Controls.Add(Me.PictureBox2)
        Me.PN1.Controls.Add(Me.lblChangePWD)
        Me.PN1.Controls.Add(Me.CmdUsers)
        Me.PN1.Controls.Add(Me.CmdConnect)
        Me.PN1.Controls.Add(Me.PassV)
        Me.PN1.Controls.Add(Me.PicEyes)
        Me.PN1.Controls.Add(Me.PicLogo)
        Me.PN1.Controls.Add(Me.PictureBox3)
        Me.PN1.Controls.Add(Me.TxtPwd)
        Me.PN1.Controls.Add(Me.TxtUser)
        resources.ApplyResources(Me.PN1, "PN1")
        Me.PN1.Name = "PN1"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'lblChangePWD
        '
        resources.ApplyResources(Me.lblChangePWD, "lblChangePWD")
        Me.lblChangePWD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblChangePWD.ForeColor = System.Drawing.Color.Blue
        Me.lblChangePWD.Name = "lblChangePWD"
        '
        'CmdUsers
        '
        Me.CmdUsers.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.CmdUsers, "CmdUsers")
        Me.CmdUsers.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdUsers.Name = "CmdUsers"
        Me.CmdUsers.TabStop = False
        '
        'CmdConnect
        '
        Me.CmdConnect.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.CmdConnect.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CmdConnect, "CmdConnect")
        Me.CmdConnect.Name = "CmdConnect"
        Me.CmdConnect.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(10)
        Me.CmdConnect.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.CmdConnect.SymbolColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        '
        'PassV
        '
        Me.PassV.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.PassV, "PassV")
        Me.PassV.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PassV.Name = "PassV"
        Me.PassV.TabStop = False
        '
        'PicEyes
        '
        Me.PicEyes.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.PicEyes, "PicEyes")
        Me.PicEyes.Name = "PicEyes"
        Me.PicEyes.TabStop = False
        '
        'PicLogo
        '
        Me.PicLogo.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.PicLogo, "PicLogo")
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.PictureBox3, "PictureBox3")
        Me.PictureBox3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabStop = False
        '
        'ImgList
        '
        Me.ImgList.ImageStream = CType(resources.GetObject("ImgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImgList.Images.SetKeyName(0, "1.png")
        Me.ImgList.Images.SetKeyName(1, "2.png")
        Me.ImgList.Images.SetKeyName(2, "3.png")
        Me.ImgList.Images.SetKeyName(3, "4.png")
        Me.ImgList.Images.SetKeyName(4, "5.png")
        Me.ImgList.Images.SetKeyName(5, "6.png")
        Me.ImgList.Images.SetKeyName(6, "7.png")
        Me.ImgList.Images.SetKeyName(7, "8.png")
        Me.ImgList.Images.SetKeyName(8, "9.png")
        Me.ImgList.Images.SetKeyName(9, "10.png")
        Me.ImgList.Images.SetKeyName(10, "11.png")
        Me.ImgList.Images.SetKeyName(11, "12.png")
        Me.ImgList.Images.SetKeyName(12, "13.png")
        Me.ImgList.Images.SetKeyName(13, "14.png")
        Me.ImgList.Images.SetKeyName(14, "15.png")
        Me.ImgList.Images.SetKeyName(15, "16.png")
        '
        'TxtPwd
        '
        Me.TxtPwd.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.TxtPwd, "TxtPwd")
        Me.TxtPwd.Name = "TxtPwd"
        Me.TxtPwd.ReadOnly = True
        '
        'TxtUser
        '
        Me.TxtUser.BackColor = System.Drawing.Color.White
        Me.TxtUser.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        resources.ApplyResources(Me.TxtUser, "TxtUser")
        Me.TxtUser.Name = "TxtUser"
        Me.TxtUser.ReadOnly = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 2000
        '
        'ListIMG
        '
        Me.ListIMG.ImageStream = CType(resources.GetObject("ListIMG.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ListIMG.TransparentColor = System.Drawing.Color.Transparent
        Me.ListIMG.Images.SetKeyName(0, "DataOn.jpg")
        Me.ListIMG.Images.SetKeyName(1, "DataOff.jpg")
        '
        'PicCon
        '
        Me.PicCon.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.PicCon, "PicCon")
        Me.PicCon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicCon.FlatAppearance.BorderSize = 0
        Me.PicCon.Name = "PicCon"
        Me.PicCon.UseVisualStyleBackColor = False
        '
        'CmdClose
        '
        Me.CmdClose.BackColor = System.Drawing.Color.AliceBlue
        resources.ApplyResources(Me.CmdClose, "CmdClose")
        Me.CmdClose.FlatAppearance.BorderSize = 0
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.UseVisualStyleBackColor = False
        '
        'PicLgo
        '
        resources.ApplyResources(Me.PicLgo, "PicLgo")
        Me.PicLgo.Name = "PicLgo"
        Me.PicLgo.TabStop = False
        '
        'MenuUsers
        '
        Me.MenuUsers.Name = "MenuUsers"
        resources.ApplyResources(Me.MenuUsers, "MenuUsers")
        '
        'CmdCheck
        '
        Me.CmdCheck.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CmdCheck, "CmdCheck")
        Me.CmdCheck.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdCheck.FlatAppearance.BorderSize = 0
        Me.CmdCheck.Name = "CmdCheck"
        Me.CmdCheck.UseVisualStyleBackColor = False
        '
        'PN2
        '
        Me.PN2.BackColor = System.Drawing.Color.White
        Me.PN2.Controls.Add(Me.TxtC2)
        Me.PN2.Controls.Add(Me.TxtC1)
        Me.PN2.Controls.Add(Me.TxtC0)
        Me.PN2.Controls.Add(Me.CmdSavePWD)
        Me.PN2.Controls.Add(Me.CmdCancel)
        Me.PN2.Controls.Add(Me.Label4)
        Me.PN2.Controls.Add(Me.Label3)
        Me.PN2.Controls.Add(Me.Label2)
        Me.PN2.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.PN2, "PN2")
        Me.PN2.Name = "PN2"
        '
        'TxtC2
        '
        Me.TxtC2.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxtC2.Border.BackColor = System.Drawing.Color.White
        Me.TxtC2.Border.Class = "TextBoxBorder"
        Me.TxtC2.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.TxtC2, "TxtC2")
        Me.TxtC2.Name = "TxtC2"
        Me.TxtC2.PreventEnterBeep = True
        '
        'TxtC1
        '
        Me.TxtC1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxtC1.Border.BackColor = System.Drawing.Color.White
        Me.TxtC1.Border.Class = "TextBoxBorder"
        Me.TxtC1.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.TxtC1, "TxtC1")
        Me.TxtC1.Name = "TxtC1"
        Me.TxtC1.PreventEnterBeep = True
        '
        'TxtC0
        '
        Me.TxtC0.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.TxtC0.Border.BackColor = System.Drawing.Color.White
        Me.TxtC0.Border.Class = "TextBoxBorder"
        Me.TxtC0.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.TxtC0, "TxtC0")
        Me.TxtC0.Name = "TxtC0"
        Me.TxtC0.PreventEnterBeep = True
        '
        'CmdSavePWD
        '
        Me.CmdSavePWD.CanvasColor = System.Drawing.SystemColors.Control
        Me.CmdSavePWD.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.CmdSavePWD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSavePWD.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.CmdSavePWD, "CmdSavePWD")
        Me.CmdSavePWD.Name = "CmdSavePWD"
        Me.CmdSavePWD.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.CmdSavePWD.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.CmdSavePWD.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.CmdSavePWD.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.CmdSavePWD.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.CmdSavePWD.Style.BorderWidth = 2
        Me.CmdSavePWD.Style.CornerDiameter = 10
        Me.CmdSavePWD.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CmdSavePWD.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSavePWD.Style.ForeColor.Color = System.Drawing.Color.White
        Me.CmdSavePWD.Style.GradientAngle = 90
        '
        'CmdCancel
        '
        Me.CmdCancel.CanvasColor = System.Drawing.SystemColors.Control
        Me.CmdCancel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdCancel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.CmdCancel, "CmdCancel")
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.CmdCancel.Style.BackColor1.Color = System.Drawing.Color.White
        Me.CmdCancel.Style.BackColor2.Color = System.Drawing.Color.White
        Me.CmdCancel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.CmdCancel.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.CmdCancel.Style.BorderWidth = 2
        Me.CmdCancel.Style.CornerDiameter = 10
        Me.CmdCancel.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CmdCancel.Style.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Style.ForeColor.Color = System.Drawing.Color.FromArgb(CType(CType(82, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.CmdCancel.Style.GradientAngle = 90
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label1.Name = "Label1"
        '
        'FrmLogIN
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ControlBox = False
        Me.Controls.Add(Me.PN2)
        Me.Controls.Add(Me.PicLgo)
        Me.Controls.Add(Me.PN1)
        Me.Controls.Add(Me.PicCon)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.CmdCheck)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmLogIN"
        Me.Text = "FENNEDEX Free"
        Me.PN1.ResumeLayout(False)
        Me.PN1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmdUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PassV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicEyes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLgo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PN2.ResumeLayout(False)
        Me.PN2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PN1 As Panel
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents TxtPwd As TextBox
    Friend WithEvents TxtUser As TextBox
    Private WithEvents Timer1 As Timer
    Private WithEvents ListIMG As ImageList
    Friend WithEvents PicCon As Button
    Friend WithEvents CmdClose As Button
    Friend WithEvents PicLogo As PictureBox
    Friend WithEvents PicLgo As PictureBox
    Friend WithEvents ImgList As ImageList
    Friend WithEvents PicEyes As PictureBox
    Friend WithEvents PassV As PictureBox
    Friend WithEvents CmdConnect As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CmdUsers As PictureBox
    Friend WithEvents MenuUsers As ContextMenuStrip
    Friend WithEvents CmdCheck As Button
    Friend WithEvents lblChangePWD As Label
    Friend WithEvents PN2 As Panel
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Private WithEvents CmdSavePWD As DevComponents.DotNetBar.PanelEx
    Private WithEvents CmdCancel As DevComponents.DotNetBar.PanelEx
    Private WithEvents TxtC2 As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents TxtC1 As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents TxtC0 As DevComponents.DotNetBar.Controls.TextBoxX
End Class
