' Partial designer class for a cash-register form. It releases designer components on disposal and
' declares its controls: panels, payment and journal context menus, configuration and view menus,
' an image list, a process and two background workers. It also holds a running cash total and the
' state used to print the cash journal: the rows, date, agent, grand totals by payment kind and
' per-doctor subtotals.
Imports MySql.Data.MySqlClient
Imports Fennedex.clsEdit
Imports System.ComponentModel
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmCaisse
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the components throws.
        Try
            ' Components are released only on explicit disposal (disposing True); components stays
            ' Nothing when the designer created no container.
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
    ''' These panels are Private without WithEvents, so no Handles clause can attach to them and
    ''' they are invisible outside the form.
    ''' </summary>
    Private FL1 As System.Windows.Forms.FlowLayoutPanel

    Private Panel3 As System.Windows.Forms.Panel
    Private PX1 As System.Windows.Forms.Panel

    Private PX2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these menu items, workers and the process.
    ''' </summary>
    Friend WithEvents MenuCaisseDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuCaissePai As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PaiCIB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PaiEspc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChéqueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BonDeVersementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuCaisseCancelVers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopierToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Infos1 As System.Windows.Forms.ToolTip
    Friend WithEvents BGSendHist As System.ComponentModel.BackgroundWorker
    Friend WithEvents MenuJournal As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenujournalD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenujournalR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenujournalSend As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuCFG As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuCFGPrinters As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpsTK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuCfgDATA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfigurationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AffichageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuV1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuV2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuV3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents printWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents ImgList As System.Windows.Forms.ImageList
    Friend WithEvents Process1 As System.Diagnostics.Process

    ''' <summary>
    ''' Cash total held as a Double starting at 0, while the journal print totals below are Decimal.
    ''' </summary>
    Dim TtlCaisse As Double = 0
    ''' <summary>
    ''' A separate ToolTip created with the form, distinct from the designer's Infos1.
    ''' </summary>
    Private toolTip As New ToolTip()
    Private isUpdatingFilters As Boolean = False

    ''' <summary>
    ''' Only InitializeComponent runs here, so the control fields stay Nothing until it assigns
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#Region "IMPRESSION JOURNAL CAISSE"
    ''' <summary>
    ''' Starts at 0, the first row index of dtJournalToPrint.
    ''' </summary>
    Private currentPrintingRowIndex As Integer = 0
    Private dtJournalToPrint As DataTable
    Private dateCaissePrint As DateTime
    Private agentPrint As String
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, like lastMedPrinted.
    ''' </summary>
    Private medecinPrint As String = ""
    ''' <summary>
    ''' Grand totals for the journal, split into the same ESPEC, CIB and CHQ kinds as the doctor
    ''' subtotals.
    ''' </summary>
    Private totalGenPrint As Decimal
    Private totalEspPrint As Decimal
    Private totalCibPrint As Decimal
    Private totalChqPrint As Decimal
    Private subTotalMed As Decimal = 0  ' sous-total pour le médecin courant
    Private subTotalMedEsp As Decimal = 0  ' sous-total pour ESPEC
    Private subTotalMedCib As Decimal = 0  ' sous-total pour CIB
    Private subTotalMedChq As Decimal = 0  ' sous-total pour CHQ
    Private lastMedPrinted As String = ""  ' dernier médecin imprimé
    ''' <summary>
    ''' Starts at 0 for each form instance.
    ''' </summary>
    Private printingPageNumber As Integer = 0
#End Region

End Class
