' Fills the month context menu with twelve entries that share one click handler, and starts the
' history load when the search button is clicked.
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports Word = Microsoft.Office.Interop.Word
Imports ClosedXML.Excel
Imports MySqlConnector
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid

Partial Public Class FrmHisto
    Inherits System.Windows.Forms.Form


    Private Sub InitMenuMois()
        Dim MoisName As String() = {"Janvier", "Février", "Mars", "Avril", "Mai", "Juin", "Juillet", "Août", "Septembre", "Octobre", "Novembre", "Décembre"}
        For K As Integer = 0 To 11
            Dim MenuItem As New ToolStripMenuItem(MoisName(K))
            ' Tag is the 1-based month number: index 0 "Janvier" gets 1 and index 11 "Décembre"
            ' gets 12.
            MenuItem.Tag = (K + 1)
            AddHandler MenuItem.Click, AddressOf MenuMois_Click
            CmsMois.Items.Add(MenuItem)
        Next
    End Sub

    Private Sub CmdSearchHisto_Click(sender As Object, e As EventArgs) Handles CmdSearchHisto.Click
        StartLoadHisto()
        ' The label is hidden only after StartLoadHisto has returned.
        LblSearch.Visible = False
    End Sub


End Class
