Partial Class FrmCaisse
    Inherits System.Windows.Forms.Form

    Friend WithEvents PnlHeader As Panel
    Friend WithEvents Label7 As Label
    Friend WithEvents LblHeaderSub As Label
    Friend WithEvents CmdPrv As Button
    Friend WithEvents CmdRef As Button
    Friend WithEvents CmdBon As Button
    Friend WithEvents CmdJrl As Button
    Friend WithEvents CMDCfg As Button
    Friend WithEvents PnlFilterBar As Panel
    Friend WithEvents PnlFilterCard As Panel
    Friend WithEvents Label10 As Label
    Friend WithEvents TxtCaisse1 As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents Label3 As Label
    Friend WithEvents PanelEx12 As Panel
    Friend WithEvents TxtCaisse2 As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents PanelEx2 As Panel
    Friend WithEvents TxtCaisse3 As ComboBox
    Friend WithEvents PnlViewButtons As FlowLayoutPanel
    Friend WithEvents BtnViewCaisse As Button
    Friend WithEvents BtnViewAgent As Button
    Friend WithEvents BtnViewMed As Button
    Friend WithEvents PnlMain As Panel
    Friend WithEvents PnlGridContainer As Panel
    Friend WithEvents FlexCaisse As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents PnlKpiArea As Panel
    Friend WithEvents FL2 As FlowLayoutPanel
    Friend WithEvents PX3 As Panel
    Friend WithEvents Label4 As Label
    Friend WithEvents TxtCaisse4 As Label
    Friend WithEvents LblInfosTTL As Label
    Friend WithEvents PassV As PictureBox
    Friend WithEvents PX4 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents TxtCaisse5 As Label
    Friend WithEvents LblInfosSoin As Label
    Friend WithEvents PX5 As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents TxtCaisse6 As Label
    Friend WithEvents LblInfosAAnom As Label
    Friend WithEvents PnlBottom As Panel
    Friend WithEvents LblHelp As Label
    Friend WithEvents BtnFermer As Button

    Friend WithEvents Prog1 As ProgressBar
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents MenuCaisse As ContextMenuStrip
    Friend WithEvents MenuCaisseMod As ToolStripMenuItem
    Friend WithEvents MenuModMed As ToolStripMenuItem
    Friend WithEvents MenuModAgent As ToolStripMenuItem
    Friend WithEvents MenuModeDate As ToolStripMenuItem
    Friend WithEvents MenuModVers As ToolStripMenuItem
    Friend WithEvents MenuModCout As ToolStripMenuItem
End Class
