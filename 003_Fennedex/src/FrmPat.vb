Imports System.Data.SqlClient
''' <summary>
''' The patient file of NPAT: identity, balance, visits, next appointment and acts, the recording
''' of an act with its payment, and the buttons to the parts that start from here. With NPAT 0 only
''' the search, the new file and the parts that need no patient are open.
''' </summary>
Public Class FrmPat
    ''' <summary>
    ''' Code of the patient shown, 0 for none. Callers assign a number or its text.
    ''' </summary>
    Public NPAT As Integer
    ''' <summary>
    ''' When the file was opened: a Date, a "yyyy-MM-dd" text, or "00:00" after FrmInfoPat saved
    ''' it. Its day is the default date of a new act.
    ''' </summary>
    Public TimeOpen As Object
    Private PatNom As String = ""
    Private PatAge As String = ""
    Private PatSexe As String = ""
    Private PatMed As String = ""

    Private Sub FrmPat_Load(sender As Object, e As EventArgs) Handles Me.Load
        DarkTheme.ApplyDarkTheme(Me)
        For Each B As Button In PnlTools.Controls.OfType(Of Button)()
            RoundButton(B)
        Next
        RoundButton(CmdAddAct)
        FlexPat.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone
        ' The list position is the type code that TypeAct translates and Soins.typess stores.
        For T As Integer = 0 To 5
            TxtActType.Items.Add(TypeAct(CStr(T)))
        Next
        TxtActMed.Items.AddRange(ListMeds.ToArray())
        LoadDosPat()
    End Sub

    Public Sub LoadDosPat()
        PatNom = "" : PatAge = "" : PatSexe = "" : PatMed = ""
        LblInfos.Text = "" : LblSolde.Text = "" : LblPassage.Text = "" : LblNextRDV.Text = ""
        If NPAT <> 0 Then
            Try
                Using cn As New SqlConnection(DataSRC)
                    Using cmd As New SqlCommand("SELECT patient, ddn, sexe, tel, groupe, med FROM Patient WHERE code = @p0", cn)
                        cmd.Parameters.AddWithValue("@p0", NPAT)
                        cn.Open()
                        Using R As SqlDataReader = cmd.ExecuteReader()
                            If R.Read() Then
                                PatNom = R("patient").ToString
                                PatSexe = R("sexe").ToString.Trim
                                PatMed = R("med").ToString
                                If Not IsDBNull(R("ddn")) Then
                                    Dim DN As Date = CDate(R("ddn"))
                                    Dim A As Integer = Today.Year - DN.Year
                                    If DN.AddYears(A) > Today Then A -= 1
                                    PatAge = A.ToString
                                End If
                                ' The phone stays hidden from a doctor while LockNum is set, as in
                                ' FrmInfoPat and FrmAddRDV.
                                Dim Tel As String = If(UserType = 2 AndAlso LockNum, "", "   |   Tél : " & R("tel").ToString)
                                LblInfos.Text = "N° " & NPAT & "   |   " & If(PatAge = "", "", PatAge & " ans   |   ") &
                                    If(PatSexe = "F", "Femme", "Homme") & Tel & "   |   Groupe : " & R("groupe").ToString & "   |   Médecin : " & PatMed
                            Else
                                NPAT = 0
                            End If
                        End Using
                    End Using
                End Using
            Catch ex As Exception
                StatConn.Text = ex.Message
                NPAT = 0
            End Try
        End If
        LblPat.Text = If(NPAT = 0, "Aucun patient : Rechercher ou Nouveau", PatNom)
        If NPAT <> 0 Then
            LblSolde.Text = "Solde : " & Format(SoldePat(NPAT), FrmT)
            LblPassage.Text = "Passages : " & NbPassage(NPAT)
            Dim NX As String = PatNexRDV(NPAT).ToString
            LblNextRDV.Text = "Prochain RDV : " & If(NX = "", "aucun", NX)
        End If
        For Each B As Button In {CmdEdit, CmdRDV, CmdCone, CmdIA, CmdAI, CmdCertif, CmdAddAct}
            B.Enabled = NPAT <> 0
        Next
        DTAct.Value = JourOuverture()
        Dim i As Integer = TxtActMed.Items.IndexOf(Convert.ToString(UserName))
        If i < 0 Then i = TxtActMed.Items.IndexOf(PatMed)
        TxtActMed.SelectedIndex = i
        If TxtActSoin.Text <> "" Then TxtActSoin_SelectedIndexChanged(TxtActSoin, EventArgs.Empty)
        LoadActes()
    End Sub

    Private Function JourOuverture() As Date
        If TypeOf TimeOpen Is Date Then Return CDate(TimeOpen).Date
        If TimeOpen IsNot Nothing AndAlso TimeOpen.ToString.Length >= 10 AndAlso IsDate(TimeOpen) Then Return CDate(TimeOpen).Date
        Return Today
    End Function

    ''' <summary>
    ''' One row per act (the head row of its num0 group) with its total, paid and rest. Hidden
    ''' column 0 holds num0 for the row tooltip.
    ''' </summary>
    Private Sub LoadActes()
        Dim DT As New DataTable
        SSQL = "SELECT Soins.num0 AS N, Soins.dates AS Date, Soins.typess AS Type, Soins.trt AS Soin, Soins.dent AS Dent, Soins.med AS Medecin,
                CoutVersReste.Total, CoutVersReste.TotalVers AS Verse, CoutVersReste.Reste
                FROM Soins INNER JOIN CoutVersReste ON Soins.num = CoutVersReste.num0 AND Soins.codep = CoutVersReste.codep
                WHERE Soins.codep = @p0 AND Soins.del = 0 ORDER BY Soins.dates DESC, Soins.num DESC"
        Try
            Using cn As New SqlConnection(DataSRC)
                Using cmd As New SqlCommand(SSQL, cn)
                    cmd.Parameters.AddWithValue("@p0", NPAT)
                    Dim DA As New SqlDataAdapter(cmd)
                    DA.Fill(DT)
                End Using
            End Using
        Catch ex As Exception
            StatConn.Text = ex.Message
            Exit Sub
        End Try
        For Each R As DataRow In DT.Rows
            R("Type") = TypeAct(R("Type").ToString)
        Next
        With FlexPat
            .DataSource = DT
            .ColHidden(0) = True
            .ColFormat(1) = "dd/MM/yyyy"
            For I As Integer = 6 To 8
                .ColFormat(I) = FrmT
                .ColAlignment(I) = 7
            Next
        End With
        Largeurs()
    End Sub

    ''' <summary>
    ''' The widths follow the grid's width, which a maximized form reaches only after Load.
    ''' </summary>
    Private Sub Largeurs() Handles FlexPat.Resize
        With FlexPat
            If .Cols < 9 Then Exit Sub
            .ColWidth(1) = .Width * 0.09
            .ColWidth(2) = .Width * 0.1
            .ColWidth(3) = .Width * 0.3
            .ColWidth(4) = .Width * 0.08
            .ColWidth(5) = .Width * 0.15
            For I As Integer = 6 To 8
                .ColWidth(I) = .Width * 0.08
            Next
        End With
    End Sub

    Private Sub FlexPat_MouseMove(sender As Object, e As MouseEventArgs) Handles FlexPat.MouseMove
        ' The tooltip is rebuilt only when the pointer reaches another row.
        Static LastRow As Integer = -1
        Dim Row As Integer = FlexPat.MouseRow
        If Row = LastRow Then Exit Sub
        LastRow = Row
        myToolTip.Hide(FlexPat)
        If Row < 1 Then Exit Sub
        myToolTip.Show(GetTooltipTextForRow(FlexPat.TextMatrix(Row, 0), NPAT), FlexPat, e.X + 10, e.Y + 30, 5000)
    End Sub

    Private Sub FlexPat_MouseLeave(sender As Object, e As EventArgs) Handles FlexPat.MouseLeave
        myToolTip.Hide(FlexPat)
    End Sub

    ''' <summary>
    ''' The cares offered are the ListSoin rows of the chosen type.
    ''' </summary>
    Private Sub TxtActType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TxtActType.SelectedIndexChanged
        TxtActSoin.Items.Clear()
        LblActCout.Text = ""
        Try
            Using cn As New SqlConnection(DataSRC)
                Using cmd As New SqlCommand("SELECT soin FROM ListSoin WHERE types = @p0 ORDER BY soin", cn)
                    cmd.Parameters.AddWithValue("@p0", TxtActType.SelectedIndex)
                    cn.Open()
                    Using R As SqlDataReader = cmd.ExecuteReader()
                        While R.Read()
                            If Trim(R(0).ToString) <> "" Then TxtActSoin.Items.Add(R(0).ToString)
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
            StatConn.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Shows the price SaveActe will store: the patient's group tariff, else tarif0.
    ''' </summary>
    Private Sub TxtActSoin_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TxtActSoin.SelectedIndexChanged
        LblActCout.Text = Format(SoinCout(TxtActSoin.Text, NPAT), FrmT)
    End Sub

    Private Sub CmdAddAct_Click(sender As Object, e As EventArgs) Handles CmdAddAct.Click
        If NPAT = 0 Then Exit Sub
        If TxtActType.SelectedIndex < 0 OrElse TxtActSoin.Text = "" OrElse TxtActMed.Text = "" Then
            MsgBox("Choisissez le type, le soin et le médecin.", vbExclamation)
            Exit Sub
        End If
        ' The agent is the user; the price comes from the tariffs inside SaveActe.
        SaveActe(DTAct.Value.Date, TxtActType.SelectedIndex, NPAT, TxtActSoin.Text, ValInt(TxtActVers.Text), TxtActMed.Text, UserName, NPAT)
        TxtActVers.Text = ""
        LoadDosPat()
    End Sub

    Private Sub CmdFind_Click(sender As Object, e As EventArgs) Handles CmdFind.Click
        FromFrm = "PAT"
        FrmListPat.ShowDialog()
    End Sub

    ''' <summary>
    ''' FrmInfoPat with FromFrm "PAT" shows this form again, enabled and reloaded, when it closes;
    ''' after a save NPAT is the saved file.
    ''' </summary>
    Private Sub CmdNew_Click(sender As Object, e As EventArgs) Handles CmdNew.Click
        FromFrm = "PAT"
        FrmInfoPat.TxtNum.Text = ""
        FrmInfoPat.Show()
        Me.Enabled = False
    End Sub

    Private Sub CmdEdit_Click(sender As Object, e As EventArgs) Handles CmdEdit.Click
        FromFrm = "PAT"
        FrmInfoPat.Show()
        ' Set after Show: FrmInfoPat's Load resets the lists that the loaded file fills.
        FrmInfoPat.TxtNum.Text = NPAT
        Me.Enabled = False
    End Sub

    Private Sub CmdRDV_Click(sender As Object, e As EventArgs) Handles CmdRDV.Click
        FrmRDV.RDVNPat = NPAT
        FrmRDV.Show()
        FrmRDV.Focus()
        Me.Hide()
    End Sub

    ' FrmCaisse and FrmHisto show this form again when they close.
    Private Sub CmdCaisse_Click(sender As Object, e As EventArgs) Handles CmdCaisse.Click
        FrmCaisse.Show()
        Me.Hide()
    End Sub

    Private Sub CmdHisto_Click(sender As Object, e As EventArgs) Handles CmdHisto.Click
        FrmHisto.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' The patient's documents folder on the server share, made by FolderPat when missing.
    ''' </summary>
    Private Function DossierPat() As String
        FolderPat(NPAT)
        Return "\\" & ServerName & "\Fennedex\Documents\" & NPAT
    End Function

    Private Function ChoisirImage() As String
        Using Dlg As New OpenFileDialog With {.InitialDirectory = DossierPat(), .Filter = "Images|*.jpg;*.jpeg;*.png;*.bmp|Tous les fichiers|*.*"}
            ' Mono's dialog joins the picked name to the backslash folder with "/"; GDI+ (RapportIA) takes only one kind.
            If Dlg.ShowDialog() = DialogResult.OK Then Return Dlg.FileName.Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Using
        Return ""
    End Function

    Private Sub CmdCone_Click(sender As Object, e As EventArgs) Handles CmdCone.Click
        Dim F As New FrmConeBeam(DossierPat())
        F.Show()
    End Sub

    Private Sub CmdIA_Click(sender As Object, e As EventArgs) Handles CmdIA.Click
        Dim Img As String = ChoisirImage()
        If Img = "" Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Try
            RapportIA.OuvrirRapport(Img, PatNom)
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, "Rapport IA")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Async Sub CmdAI_Click(sender As Object, e As EventArgs) Handles CmdAI.Click
        Dim Img As String = ChoisirImage()
        If Img = "" Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim CR As CompteRenduDentaire = Await DentalAI.AnalyserRadio(Img, Convert.ToString(ServerName))
            MsgBox(TexteCompteRendu(CR), vbInformation, "Analyse IA - " & PatNom)
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, "Analyse IA")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Function TexteCompteRendu(CR As CompteRenduDentaire) As String
        Return "Dents absentes : " & String.Join(", ", CR.DentsAbsentes) & vbCrLf &
            "Caries : " & String.Join(", ", CR.Caries.Select(Function(C) C.Dent & " (" & C.Severite & ")")) & vbCrLf &
            "Dents fissurées : " & String.Join(", ", CR.DentsFissurees) & vbCrLf &
            "Dents dévitalisées : " & String.Join(", ", CR.DentsDevitalisees) & vbCrLf &
            "Abcès : " & String.Join(", ", CR.Abces.Select(Function(A) A.Dent & " : " & A.Description)) & vbCrLf &
            "Implants : " & String.Join(", ", CR.Implants) & vbCrLf &
            "Couronnes : " & String.Join(", ", CR.Couronnes) & vbCrLf &
            "Bridges : " & String.Join(", ", CR.Bridges) & vbCrLf &
            "Urgences : " & String.Join(", ", CR.Urgences) & vbCrLf & vbCrLf &
            "Observations : " & CR.Observations
    End Function

    Private Sub CmdCertif_Click(sender As Object, e As EventArgs) Handles CmdCertif.Click
        PrintCertificatM.ImprimerCertificatMedical(PatNom, If(PatAge = "", "", PatAge & " ans"), PatSexe, Now.ToString("dd/MM/yyyy"), Convert.ToString(UserName))
    End Sub

    ''' <summary>
    ''' A new instance, disposed when it closes: under Mono a hidden dialog and the message box it
    ''' owns are left to the finalizer, which lays out their owner with fonts already freed at exit.
    ''' </summary>
    Private Sub CmdLien_Click(sender As Object, e As EventArgs) Handles CmdLien.Click
        Using F As New frmGenererLienNewPatient
            F.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Leaving the shown file goes back to the main screen, which reloads its counts.
    ''' </summary>
    Private Sub FrmPat_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not Visible OrElse e.CloseReason = CloseReason.ApplicationExitCall Then Exit Sub
        FrmMain.Show()
    End Sub
End Class
