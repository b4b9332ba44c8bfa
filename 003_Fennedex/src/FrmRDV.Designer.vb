<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmRDV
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
        Me.FlexRDV = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.lblSendWeb = New System.Windows.Forms.Label()
        Me.PnlHead = New DevComponents.DotNetBar.PanelEx()
        Me.LblTitle = New System.Windows.Forms.Label()
        Me.LblRdvPat = New System.Windows.Forms.Label()
        Me.CmdPrev = New System.Windows.Forms.Button()
        Me.DTPlan = New System.Windows.Forms.DateTimePicker()
        Me.CmdNext = New System.Windows.Forms.Button()
        Me.TxtRdvMed = New System.Windows.Forms.ComboBox()
        Me.CmdRef = New System.Windows.Forms.Button()
        CType(Me.FlexRDV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlHead.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlexRDV
        '
        Me.FlexRDV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexRDV.FixedCols = 0
        Me.FlexRDV.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.FlexRDV.Name = "FlexRDV"
        Me.FlexRDV.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.FlexRDV.TabIndex = 0
        '
        'lblSendWeb
        '
        Me.lblSendWeb.AutoEllipsis = True
        Me.lblSendWeb.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblSendWeb.Font = New System.Drawing.Font("Segoe UI", 8.5!)
        Me.lblSendWeb.Name = "lblSendWeb"
        Me.lblSendWeb.Size = New System.Drawing.Size(1100, 22)
        '
        'PnlHead
        '
        Me.PnlHead.CanvasColor = System.Drawing.SystemColors.Control
        Me.PnlHead.Controls.Add(Me.LblTitle)
        Me.PnlHead.Controls.Add(Me.CmdPrev)
        Me.PnlHead.Controls.Add(Me.DTPlan)
        Me.PnlHead.Controls.Add(Me.CmdNext)
        Me.PnlHead.Controls.Add(Me.TxtRdvMed)
        Me.PnlHead.Controls.Add(Me.CmdRef)
        Me.PnlHead.Controls.Add(Me.LblRdvPat)
        Me.PnlHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlHead.Name = "PnlHead"
        Me.PnlHead.Size = New System.Drawing.Size(1100, 64)
        Me.PnlHead.Style.BackColor1.Color = System.Drawing.Color.FromArgb(2, 132, 199)
        Me.PnlHead.Style.BackColor2.Color = System.Drawing.Color.FromArgb(2, 132, 199)
        Me.PnlHead.Style.ForeColor.Color = System.Drawing.Color.White
        '
        'LblTitle
        '
        Me.LblTitle.BackColor = System.Drawing.Color.Transparent
        Me.LblTitle.Font = New System.Drawing.Font("Segoe UI", 15.0!, System.Drawing.FontStyle.Bold)
        Me.LblTitle.ForeColor = System.Drawing.Color.White
        Me.LblTitle.Location = New System.Drawing.Point(15, 15)
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Size = New System.Drawing.Size(130, 32)
        Me.LblTitle.Text = "Planning"
        '
        'CmdPrev
        '
        Me.CmdPrev.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CmdPrev.Location = New System.Drawing.Point(150, 15)
        Me.CmdPrev.Name = "CmdPrev"
        Me.CmdPrev.Size = New System.Drawing.Size(40, 32)
        Me.CmdPrev.Text = "<"
        '
        'DTPlan
        '
        Me.DTPlan.Font = New System.Drawing.Font("Segoe UI", 11.0!)
        Me.DTPlan.Format = System.Windows.Forms.DateTimePickerFormat.Long
        Me.DTPlan.Location = New System.Drawing.Point(195, 17)
        Me.DTPlan.Name = "DTPlan"
        Me.DTPlan.Size = New System.Drawing.Size(250, 27)
        '
        'CmdNext
        '
        Me.CmdNext.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CmdNext.Location = New System.Drawing.Point(450, 15)
        Me.CmdNext.Name = "CmdNext"
        Me.CmdNext.Size = New System.Drawing.Size(40, 32)
        Me.CmdNext.Text = ">"
        '
        'TxtRdvMed
        '
        Me.TxtRdvMed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtRdvMed.Font = New System.Drawing.Font("Segoe UI", 11.0!)
        Me.TxtRdvMed.Location = New System.Drawing.Point(510, 17)
        Me.TxtRdvMed.Name = "TxtRdvMed"
        Me.TxtRdvMed.Size = New System.Drawing.Size(220, 27)
        '
        'CmdRef
        '
        Me.CmdRef.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CmdRef.Location = New System.Drawing.Point(740, 15)
        Me.CmdRef.Name = "CmdRef"
        Me.CmdRef.Size = New System.Drawing.Size(110, 32)
        Me.CmdRef.Text = "Actualiser"
        '
        'LblRdvPat
        '
        Me.LblRdvPat.BackColor = System.Drawing.Color.Transparent
        Me.LblRdvPat.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblRdvPat.ForeColor = System.Drawing.Color.White
        Me.LblRdvPat.Location = New System.Drawing.Point(865, 21)
        Me.LblRdvPat.Name = "LblRdvPat"
        Me.LblRdvPat.Size = New System.Drawing.Size(400, 22)
        '
        'FrmRDV
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1100, 680)
        Me.Controls.Add(Me.FlexRDV)
        Me.Controls.Add(Me.lblSendWeb)
        Me.Controls.Add(Me.PnlHead)
        Me.Name = "FrmRDV"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FENNEDEX Free - Planning"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.FlexRDV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlHead.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents FlexRDV As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents lblSendWeb As System.Windows.Forms.Label
    Friend WithEvents PnlHead As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LblTitle As System.Windows.Forms.Label
    Friend WithEvents LblRdvPat As System.Windows.Forms.Label
    Friend WithEvents CmdPrev As System.Windows.Forms.Button
    Friend WithEvents DTPlan As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmdNext As System.Windows.Forms.Button
    Friend WithEvents TxtRdvMed As System.Windows.Forms.ComboBox
    Friend WithEvents CmdRef As System.Windows.Forms.Button
End Class
