<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PatientCard
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PatientCard))
        Me.PicPhoto = New System.Windows.Forms.PictureBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblID = New System.Windows.Forms.Label()
        Me.lblAge = New System.Windows.Forms.Label()
        Me.lblPhone = New System.Windows.Forms.Label()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.lblCreated = New System.Windows.Forms.Label()
        Me.lblSoins = New System.Windows.Forms.Label()
        Me.PanelMain = New DevComponents.DotNetBar.PanelEx()
        CType(Me.PicPhoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'PicPhoto
        '
        Me.PicPhoto.Image = CType(resources.GetObject("PicPhoto.Image"), System.Drawing.Image)
        Me.PicPhoto.Location = New System.Drawing.Point(8, 23)
        Me.PicPhoto.Name = "PicPhoto"
        Me.PicPhoto.Size = New System.Drawing.Size(104, 99)
        Me.PicPhoto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicPhoto.TabIndex = 0
        Me.PicPhoto.TabStop = False
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.Location = New System.Drawing.Point(118, 23)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(131, 21)
        Me.lblName.TabIndex = 1
        Me.lblName.Text = "Nom et prénom"
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblID.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblID.Location = New System.Drawing.Point(384, 29)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(41, 13)
        Me.lblID.TabIndex = 2
        Me.lblID.Text = "Label2"
        '
        'lblAge
        '
        Me.lblAge.AutoSize = True
        Me.lblAge.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAge.Location = New System.Drawing.Point(119, 50)
        Me.lblAge.Name = "lblAge"
        Me.lblAge.Size = New System.Drawing.Size(46, 17)
        Me.lblAge.TabIndex = 3
        Me.lblAge.Text = "Label3"
        '
        'lblPhone
        '
        Me.lblPhone.AutoSize = True
        Me.lblPhone.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhone.Location = New System.Drawing.Point(228, 50)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(46, 17)
        Me.lblPhone.TabIndex = 4
        Me.lblPhone.Text = "Label4"
        '
        'lblCity
        '
        Me.lblCity.AutoSize = True
        Me.lblCity.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCity.Location = New System.Drawing.Point(384, 50)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(46, 17)
        Me.lblCity.TabIndex = 5
        Me.lblCity.Text = "Label5"
        '
        'lblCreated
        '
        Me.lblCreated.AutoSize = True
        Me.lblCreated.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCreated.Location = New System.Drawing.Point(119, 96)
        Me.lblCreated.Name = "lblCreated"
        Me.lblCreated.Size = New System.Drawing.Size(46, 17)
        Me.lblCreated.TabIndex = 6
        Me.lblCreated.Text = "Label6"
        '
        'lblSoins
        '
        Me.lblSoins.AutoSize = True
        Me.lblSoins.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSoins.Location = New System.Drawing.Point(304, 96)
        Me.lblSoins.Name = "lblSoins"
        Me.lblSoins.Size = New System.Drawing.Size(46, 17)
        Me.lblSoins.TabIndex = 7
        Me.lblSoins.Text = "Label7"
        '
        'PanelMain
        '
        Me.PanelMain.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelMain.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.[Default]
        Me.PanelMain.Controls.Add(Me.PicPhoto)
        Me.PanelMain.Controls.Add(Me.lblName)
        Me.PanelMain.Controls.Add(Me.lblSoins)
        Me.PanelMain.Controls.Add(Me.lblID)
        Me.PanelMain.Controls.Add(Me.lblCreated)
        Me.PanelMain.Controls.Add(Me.lblAge)
        Me.PanelMain.Controls.Add(Me.lblCity)
        Me.PanelMain.Controls.Add(Me.lblPhone)
        Me.PanelMain.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelMain.Location = New System.Drawing.Point(26, 30)
        Me.PanelMain.Margin = New System.Windows.Forms.Padding(10, 0, 0, 20)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelMain.Size = New System.Drawing.Size(498, 147)
        Me.PanelMain.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelMain.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelMain.Style.BackColor2.Color = System.Drawing.Color.White
        Me.PanelMain.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelMain.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PanelMain.Style.CornerDiameter = 20
        Me.PanelMain.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelMain.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelMain.Style.GradientAngle = 90
        Me.PanelMain.TabIndex = 245
        Me.PanelMain.Text = " "
        '
        'PatientCard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "PatientCard"
        Me.Size = New System.Drawing.Size(524, 302)
        CType(Me.PicPhoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PicPhoto As PictureBox
    Friend WithEvents lblName As Label
    Friend WithEvents lblID As Label
    Friend WithEvents lblAge As Label
    Friend WithEvents lblPhone As Label
    Friend WithEvents lblCity As Label
    Friend WithEvents lblCreated As Label
    Friend WithEvents lblSoins As Label
    Friend WithEvents PanelMain As DevComponents.DotNetBar.PanelEx
End Class
