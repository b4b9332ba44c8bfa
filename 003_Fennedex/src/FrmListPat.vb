Imports System.Data.SqlClient
''' <summary>
''' Patient search dialog, opened with ShowDialog. The pick goes to the form named by FromFrm:
''' "AddRDV" fills FrmAddRDV.TxtNumPat (which loads the patient there), any other value opens the
''' file in FrmPat.
''' </summary>
Public Class FrmListPat

    Private Sub FrmListPat_Load(sender As Object, e As EventArgs) Handles Me.Load
        DarkTheme.ApplyDarkTheme(Me)
        FormeroundCorners(Me)
        RoundButton(CmdOK)
        RoundButton(CmdClose)
        FlexList.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone
    End Sub

    ''' <summary>
    ''' A modal form is hidden, not disposed, when it closes, so each new showing starts a new
    ''' search from here rather than from Load.
    ''' </summary>
    Private Sub FrmListPat_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        TxtFind.Text = ""
        LoadList()
        TxtFind.Focus()
    End Sub

    Private Sub TxtFind_TextChanged(sender As Object, e As EventArgs) Handles TxtFind.TextChanged
        LoadList()
    End Sub

    ''' <summary>
    ''' Part of the name or of the phone, or the exact file number; at most 200 rows, by name.
    ''' </summary>
    Private Sub LoadList()
        Dim T As String = Trim(TxtFind.Text)
        Dim DT As New DataTable
        SSQL = "SELECT TOP 200 code AS Dossier, patient AS Patient, tel AS Telephone, ddn AS Naissance, med AS Medecin
                FROM Patient WHERE patient LIKE @p0 OR tel LIKE @p0 OR code = @p1 ORDER BY patient"
        Try
            Using cn As New SqlConnection(DataSRC)
                Using cmd As New SqlCommand(SSQL, cn)
                    cmd.Parameters.AddWithValue("@p0", "%" & T & "%")
                    cmd.Parameters.AddWithValue("@p1", ValInt(T))
                    Dim DA As New SqlDataAdapter(cmd)
                    DA.Fill(DT)
                End Using
            End Using
        Catch ex As Exception
            LblCount.Text = ex.Message
            Exit Sub
        End Try
        With FlexList
            .DataSource = DT
            .ColWidth(0) = .Width * 0.12
            .ColWidth(1) = .Width * 0.38
            .ColWidth(2) = .Width * 0.18
            .ColWidth(3) = .Width * 0.14
            .ColWidth(4) = .Width * 0.16
            .ColFormat(3) = "dd/MM/yyyy"
        End With
        LblCount.Text = DT.Rows.Count & " patient(s)"
    End Sub

    Private Sub Choisir()
        With FlexList
            If .Row < 1 Then Exit Sub
            Dim Code As String = Trim(.TextMatrix(.Row, 0))
            If Code = "" Then Exit Sub
            If FromFrm = "AddRDV" Then
                FrmAddRDV.TxtNumPat.Text = Code
            Else
                FrmPat.NPAT = Code
                FrmPat.TimeOpen = Date.Now
                FrmPat.LoadDosPat()
            End If
        End With
        Me.Close()
    End Sub

    Private Sub CmdOK_Click(sender As Object, e As EventArgs) Handles CmdOK.Click
        Choisir()
    End Sub

    Private Sub FlexList_DoubleClick(sender As Object, e As EventArgs) Handles FlexList.DoubleClick
        Choisir()
    End Sub

    Private Sub FlexList_KeyDown(sender As Object, e As KeyEventArgs) Handles FlexList.KeyDown
        If e.KeyCode = Keys.Enter Then Choisir()
    End Sub

    Private Sub CmdClose_Click(sender As Object, e As EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub
End Class
