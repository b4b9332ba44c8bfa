' Declares the form's controls and private fields: two sets of date-range pickers, combo boxes and
' Find/Print buttons with their result labels, a classic FlexGrid, a background worker, paging
' values and a context menu. The constructor builds the controls. Dispose releases the component
' container and then the base form. The Classic import is needed because FlexCRD is a
' C1FlexGridClassic rather than the plain grid type.
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmHisto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent has to run before anything else touches the controls, because every
    ''' WithEvents control field below stays Nothing until it is assigned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is still disposed if disposing the components
        ' throws, so the window handle and child controls are always released.
        Try
            ' When disposing is False the call comes from the finalizer, and managed objects must
            ' not be touched then. When no designer component needed a container, components is
            ' Nothing, so the check also avoids a null reference.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' TxtHPrt0 and TxtHPrt1 are the two ends of one date range, used with CmdHPrtFind and
    ''' CmdHPrtPrint. The numbered TxtHPrt labels are read-only value fields, not inputs.
    ''' </summary>
    Friend WithEvents TxtHPrt2 As System.Windows.Forms.ComboBox
    Friend WithEvents CmdHPrtPrint As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents PanelEx8 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtHPrt5 As System.Windows.Forms.Label
    Friend WithEvents TxtHPrt1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtHPrt0 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents CmdHPrtFind As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents PanelEx9 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtHPrt9 As System.Windows.Forms.Label
    Friend WithEvents PanelEx10 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtHPrt10 As System.Windows.Forms.Label
    Friend WithEvents TxtHPrt11 As System.Windows.Forms.Label
    Friend WithEvents TAB3 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' FlexCRD sits next to the TxtCdr set of pickers, combo boxes and labels, the same way the
    ''' TxtHPrt set sits next to its own Find and Print buttons.
    ''' </summary>
    Friend WithEvents FlexCRD As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents PanelEx11 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents CmdFiltreIMP As System.Windows.Forms.PictureBox
    Friend WithEvents PanelEx12 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtCdr7 As System.Windows.Forms.Label
    Friend WithEvents PanelEx13 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TxtCdr6 As System.Windows.Forms.Label
    Friend WithEvents PanelEx14 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TxtCdr5 As System.Windows.Forms.Label
    Friend WithEvents TxtCdr3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents CmdImpExp As System.Windows.Forms.Button
    Friend WithEvents TxtCdr2 As System.Windows.Forms.ComboBox
    Friend WithEvents CmdImpPrint As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents PanelEx15 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TxtCdr4 As System.Windows.Forms.Label
    Friend WithEvents TxtCdr1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtCdr0 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents CmdImpFind As System.Windows.Forms.Button
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents PanelEx16 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents CmdHistoPrintPRT As System.Windows.Forms.Button
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents InfosC6 As System.Windows.Forms.Label
    Friend WithEvents InfosC5 As System.Windows.Forms.Label
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents InfosC4 As System.Windows.Forms.Label
    Friend WithEvents LblSearch As System.Windows.Forms.Label
    Friend WithEvents CmdDtMonth As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' The worker is created in the field initializer, so it exists before the constructor body
    ''' runs. WithEvents lets Handles clauses bind to its DoWork, ProgressChanged and
    ''' RunWorkerCompleted events.
    ''' </summary>
    Private WithEvents backgroundWorker As New System.ComponentModel.BackgroundWorker

#Region "Czone01"
    ''' <summary>
    ''' TTLPartM is a running Double value that starts at zero for every new instance of the form.
    ''' </summary>
    Private TTLPartM As Double = 0

    Private SSQLH As Object
    ''' <summary>
    ''' PageSize and PageIndex start at 200 and 0 for each new form, and nothing in this file
    ''' changes them.
    ''' </summary>
    Private PageSize As Integer = 200
    Private PageIndex As Integer = 0


    ''' <summary>
    ''' CmsMois is created as soon as the form is, with no items yet, and WithEvents allows handlers
    ''' to be attached to its events.
    ''' </summary>
    Private WithEvents CmsMois As New ContextMenuStrip
#End Region

#Region " Zone01 : Déclarations "


#End Region
End Class
