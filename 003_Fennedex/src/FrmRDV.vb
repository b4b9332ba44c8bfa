Imports System.Data.SqlClient
''' <summary>
''' Day planning of one doctor in half-hour slots: slot n starts at GetHeure(n) and is stored in
''' Planning.nh. A double-click on a slot opens FrmAddRDV on it (an empty slot gives a new
''' appointment, for RDVNPat when set); this form stays disabled until FrmAddRDV is done.
''' </summary>
Public Class FrmRDV
    ''' <summary>
    ''' Patient preselected for a new appointment, 0 for none. FrmAddRDV reads it.
    ''' </summary>
    Public RDVNPat As Integer
    ' Slots listed even when empty: 08:00 (16) to 19:30 (39).
    Private Const SlotDeb As Integer = 16
    Private Const SlotFin As Integer = 39
    ' Planning.cfrm is the position in FrmAddRDV's OpsCFRM list.
    Private ReadOnly Confirm() As String = {"Non confirmé", "Confirmé", "Sans réponse", "Reporté", "Annulé", "Faux numéro"}

    Private Sub FrmRDV_Load(sender As Object, e As EventArgs) Handles Me.Load
        DarkTheme.ApplyDarkTheme(Me)
        RoundButton(CmdPrev)
        RoundButton(CmdNext)
        RoundButton(CmdRef)
        FlexRDV.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone
        TxtRdvMed.Items.AddRange(ListMeds.ToArray())
        ' A doctor sees his own planning first.
        Dim i As Integer = TxtRdvMed.Items.IndexOf(Convert.ToString(UserName))
        If i < 0 AndAlso TxtRdvMed.Items.Count > 0 Then i = 0
        TxtRdvMed.SelectedIndex = i
    End Sub

    ''' <summary>
    ''' FrmAddRDV's button that opens the patient file hides it and this form without enabling
    ''' this one again, so a showing with no FrmAddRDV on screen enables it.
    ''' </summary>
    Private Sub FrmRDV_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        If Not Application.OpenForms.OfType(Of FrmAddRDV)().Any(Function(f) f.Visible) Then Me.Enabled = True
        LblRdvPat.Text = ""
        If RDVNPat <> 0 Then
            Try
                Using cn As New SqlConnection(DataSRC)
                    Using cmd As New SqlCommand("SELECT patient FROM Patient WHERE code = @p0", cn)
                        cmd.Parameters.AddWithValue("@p0", RDVNPat)
                        cn.Open()
                        LblRdvPat.Text = "Nouveau RDV pour : " & Convert.ToString(cmd.ExecuteScalar())
                    End Using
                End Using
            Catch ex As Exception
            End Try
        End If
        LoadRDV()
    End Sub

    ''' <summary>
    ''' One row per appointment of the day and doctor, in its slot, and one empty row for each free
    ''' slot. Hidden columns 5 and 6 hold Planning.num and the slot number.
    ''' </summary>
    Public Sub LoadRDV()
        Dim Rdv As New DataTable
        SSQL = "SELECT num, nh, codep, patient, rdv, cfrm FROM Planning WHERE drdv = @p0 AND med = @p1 ORDER BY nh, num"
        Try
            Using cn As New SqlConnection(DataSRC)
                Using cmd As New SqlCommand(SSQL, cn)
                    cmd.Parameters.AddWithValue("@p0", DTPlan.Value.ToString(FDT))
                    cmd.Parameters.AddWithValue("@p1", TxtRdvMed.Text)
                    Dim DA As New SqlDataAdapter(cmd)
                    DA.Fill(Rdv)
                End Using
            End Using
        Catch ex As Exception
            lblSendWeb.Text = ex.Message
            Exit Sub
        End Try

        Dim DT As New DataTable
        For Each C As String In {"Heure", "Patient", "Motif", "Confirmation", "Dossier", "num", "nh"}
            DT.Columns.Add(C)
        Next
        Dim Slots As New SortedSet(Of Integer)(Enumerable.Range(SlotDeb, SlotFin - SlotDeb + 1))
        For Each R As DataRow In Rdv.Rows
            Slots.Add(ValInt(R("nh").ToString))
        Next
        For Each N As Integer In Slots
            Dim H As String = GetHeure(N).ToString("HH:mm")
            Dim Libre As Boolean = True
            For Each R As DataRow In Rdv.Rows
                If ValInt(R("nh").ToString) = N Then
                    Dim C As Integer = ValInt(R("cfrm").ToString)
                    DT.Rows.Add(H, R("patient"), R("rdv"), If(C >= 0 AndAlso C < Confirm.Length, Confirm(C), ""), R("codep"), R("num"), N)
                    Libre = False
                End If
            Next
            If Libre Then DT.Rows.Add(H, "", "", "", "", 0, N)
        Next
        With FlexRDV
            .DataSource = DT
            .ColWidth(0) = .Width * 0.08
            .ColWidth(1) = .Width * 0.32
            .ColWidth(2) = .Width * 0.36
            .ColWidth(3) = .Width * 0.13
            .ColWidth(4) = .Width * 0.08
            .ColHidden(5) = True
            .ColHidden(6) = True
        End With
    End Sub

    ''' <summary>
    ''' Sets what FrmAddRDV reads in its Load and Save, then shows it. A FrmAddRDV left hidden is
    ''' closed first, because Load runs only once per instance.
    ''' </summary>
    Private Sub OuvrirRDV()
        Dim Num As Integer, NH As Integer
        With FlexRDV
            If .Row < 1 OrElse TxtRdvMed.Text = "" Then Exit Sub
            Num = ValInt(.TextMatrix(.Row, 5))
            NH = ValInt(.TextMatrix(.Row, 6))
        End With
        FrmAddRDV.Close()
        FrmAddRDV.NumRDV = Num
        FrmAddRDV.NH = NH
        FrmAddRDV.ND = Weekday(DTPlan.Value)
        FrmAddRDV.DTRdv.Text = DTPlan.Value.ToString(FDT)
        FrmAddRDV.TxtH.Text = GetHeure(NH).ToString("HH:mm")
        FrmAddRDV.TxtMed.Text = TxtRdvMed.Text
        AddHandler FrmAddRDV.FormClosed, AddressOf FrmAddRDV_FormClosed
        Me.Enabled = False
        FrmAddRDV.Show()
    End Sub

    ''' <summary>
    ''' FrmAddRDV's Fermer button closes it without enabling this form again.
    ''' </summary>
    Private Sub FrmAddRDV_FormClosed(sender As Object, e As FormClosedEventArgs)
        If Not IsDisposed Then Me.Enabled = True
    End Sub

    Private Sub FlexRDV_DoubleClick(sender As Object, e As EventArgs) Handles FlexRDV.DoubleClick
        OuvrirRDV()
    End Sub

    Private Sub FlexRDV_KeyDown(sender As Object, e As KeyEventArgs) Handles FlexRDV.KeyDown
        If e.KeyCode = Keys.Enter Then OuvrirRDV()
    End Sub

    Private Sub DTPlan_ValueChanged(sender As Object, e As EventArgs) Handles DTPlan.ValueChanged, TxtRdvMed.SelectedIndexChanged, CmdRef.Click
        LoadRDV()
    End Sub

    Private Sub CmdPrev_Click(sender As Object, e As EventArgs) Handles CmdPrev.Click
        DTPlan.Value = DTPlan.Value.AddDays(-1)
    End Sub

    Private Sub CmdNext_Click(sender As Object, e As EventArgs) Handles CmdNext.Click
        DTPlan.Value = DTPlan.Value.AddDays(1)
    End Sub

    ''' <summary>
    ''' Leaving a shown planning goes back to the patient file it was opened for, else to the main
    ''' screen. Callers that close it while hidden show the patient file themselves.
    ''' </summary>
    Private Sub FrmRDV_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not Visible OrElse e.CloseReason = CloseReason.ApplicationExitCall Then Exit Sub
        If RDVNPat <> 0 Then FrmPat.Show() Else FrmMain.Show()
    End Sub
End Class
