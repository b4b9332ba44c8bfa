<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmListPat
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
        Me.PnlHead = New DevComponents.DotNetBar.PanelEx()
        Me.LblTitle = New System.Windows.Forms.Label()
        Me.TxtFind = New System.Windows.Forms.TextBox()
        Me.LblCount = New System.Windows.Forms.Label()
        Me.FlexList = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.CmdOK = New System.Windows.Forms.Button()
        Me.CmdClose = New System.Windows.Forms.Button()
        CType(Me.FlexList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlHead.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlHead
        '
        Me.PnlHead.CanvasColor = System.Drawing.SystemColors.Control
        Me.PnlHead.Controls.Add(Me.LblTitle)
        Me.PnlHead.Location = New System.Drawing.Point(0, 0)
        Me.PnlHead.Name = "PnlHead"
        Me.PnlHead.Size = New System.Drawing.Size(700, 50)
        Me.PnlHead.Style.BackColor1.Color = System.Drawing.Color.FromArgb(2, 132, 199)
        Me.PnlHead.Style.BackColor2.Color = System.Drawing.Color.FromArgb(2, 132, 199)
        Me.PnlHead.Style.ForeColor.Color = System.Drawing.Color.White
        '
        'LblTitle
        '
        Me.LblTitle.BackColor = System.Drawing.Color.Transparent
        Me.LblTitle.Font = New System.Drawing.Font("Segoe UI", 13.0!, System.Drawing.FontStyle.Bold)
        Me.LblTitle.ForeColor = System.Drawing.Color.White
        Me.LblTitle.Location = New System.Drawing.Point(25, 12)
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Size = New System.Drawing.Size(600, 28)
        Me.LblTitle.Text = "Rechercher un patient (nom, n° de dossier ou téléphone)"
        '
        'TxtFind
        '
        Me.TxtFind.Font = New System.Drawing.Font("Segoe UI", 11.0!)
        Me.TxtFind.Location = New System.Drawing.Point(25, 62)
        Me.TxtFind.Name = "TxtFind"
        Me.TxtFind.Size = New System.Drawing.Size(450, 27)
        Me.TxtFind.TabIndex = 0
        '
        'LblCount
        '
        Me.LblCount.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.LblCount.Location = New System.Drawing.Point(490, 66)
        Me.LblCount.Name = "LblCount"
        Me.LblCount.Size = New System.Drawing.Size(185, 22)
        '
        'FlexList
        '
        Me.FlexList.FixedCols = 0
        Me.FlexList.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.FlexList.Location = New System.Drawing.Point(25, 100)
        Me.FlexList.Name = "FlexList"
        Me.FlexList.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.FlexList.Size = New System.Drawing.Size(650, 330)
        Me.FlexList.TabIndex = 1
        '
        'CmdOK
        '
        Me.CmdOK.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CmdOK.Location = New System.Drawing.Point(425, 442)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(120, 36)
        Me.CmdOK.TabIndex = 2
        Me.CmdOK.Text = "Choisir"
        '
        'CmdClose
        '
        Me.CmdClose.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CmdClose.Location = New System.Drawing.Point(555, 442)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(120, 36)
        Me.CmdClose.TabIndex = 3
        Me.CmdClose.Text = "Fermer"
        '
        'FrmListPat
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.CmdClose
        Me.ClientSize = New System.Drawing.Size(700, 495)
        Me.Controls.Add(Me.PnlHead)
        Me.Controls.Add(Me.TxtFind)
        Me.Controls.Add(Me.LblCount)
        Me.Controls.Add(Me.FlexList)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.CmdClose)
        Me.Name = "FrmListPat"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FENNEDEX Free - Recherche patient"
        CType(Me.FlexList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlHead.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents PnlHead As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LblTitle As System.Windows.Forms.Label
    Friend WithEvents TxtFind As System.Windows.Forms.TextBox
    Friend WithEvents LblCount As System.Windows.Forms.Label
    Friend WithEvents FlexList As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents CmdClose As System.Windows.Forms.Button
End Class
