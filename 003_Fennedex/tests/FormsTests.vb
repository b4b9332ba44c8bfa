Imports System.Security.Cryptography
Imports Fennedex
Imports Fennedex.My

' Jobs P1, P2 (FrmPat), R1 (FrmRDV), L1 (FrmListPat) and the new-patient link, through the forms' own code.
Public Class FormsTests
    Const Med As String = "DR FORMS"

    Private Shared Function NewPat(Name As String) As Integer
        ' OUTPUT INSERTED.code returns the new patient's code. The fixed sex, phone and group are
        ' what P1 expects to see in LblInfos.
        Return CInt(TestDb.Q("INSERT INTO Patient (dateeng, patient, ddn, sexe, tel, groupe, med) OUTPUT INSERTED.code VALUES ('2024-01-02', @p0, '1990-03-04', 'F', '0555 12 34 56', 'CNAS', @p1)", Name, Med))
    End Function

    Private Shared Function OpenPat(P As Integer) As FrmPat
        PublicVar.UserType = 1 ' the admin, who sees the phone
        Dim F = MyProject.Forms.FrmPat
        ' The patient and open date are set before Show and LoadDosPat, which load the file for
        ' NPAT.
        F.NPAT = P : F.TimeOpen = Today
        F.Show()
        F.LoadDosPat()
        Return F
    End Function

    <Fact>
    Sub P1_OpenFileShowsIdentityBalanceVisitsNextRdvActs()
        Dim P = NewPat("P1 FORMS Pat")
        ' Setting num0 to num makes the act its own original entry. With a cost of 900 and a
        ' payment of 300, the balance checked below is 900 - 300 = 600.
        TestDb.Q("INSERT INTO Soins (codep, dates, typess, trt, cout, vers, med, del) VALUES (@p0, '2024-05-06', '0', 'Composite P1', 900, 300, @p1, 0); UPDATE Soins SET num0 = num WHERE codep = @p0", P, Med)
        TestDb.Q("INSERT INTO Planning (codep, patient, rdv, drdv, hrdv, nh, med) VALUES (@p0, 'P1 FORMS Pat', 'Contrôle', '2031-01-06', '10:00', 20, @p1)", P, Med)
        Dim F = OpenPat(P)
        Assert.Equal("P1 FORMS Pat", F.LblPat.Text)
        Assert.Contains("Femme   |   Tél : 0555 12 34 56   |   Groupe : CNAS", F.LblInfos.Text)
        Assert.Equal("Solde : 600", F.LblSolde.Text)
        Assert.Equal("Passages : 1", F.LblPassage.Text)
        Assert.Contains("10:00", F.LblNextRDV.Text)
        ' Two rows means the header plus the one act.
        Assert.Equal(2, F.FlexPat.Rows)
        Assert.Equal("Composite P1", F.FlexPat.TextMatrix(1, 3))
        ' The tooltip is built from the row's column-0 value and the patient code, and it includes
        ' the payment.
        Assert.Contains("Versement : 300", GetTooltipTextForRow(F.FlexPat.TextMatrix(1, 0), P))
    End Sub

    <Fact>
    Sub P2_RecordActTakesTariffPrice()
        ' Deleting first keeps a rerun from adding a second row for the same care. Type 4 with
        ' tarif0 800 is the price the act must take.
        TestDb.Q("DELETE FROM ListSoin WHERE soin = 'Panoramique d''arcade P2'; INSERT INTO ListSoin (soin, types, tarif0) VALUES ('Panoramique d''arcade P2', 4, 800)")
        Dim P = NewPat("P2 FORMS Pat")
        Dim F = OpenPat(P)
        ' Index 4 matches the care's types value of 4, so the care list holds the new care for
        ' selection.
        F.TxtActType.SelectedIndex = 4
        F.TxtActSoin.SelectedItem = "Panoramique d'arcade P2"
        If Not F.TxtActMed.Items.Contains(Med) Then F.TxtActMed.Items.Add(Med)
        F.TxtActMed.SelectedItem = Med
        F.TxtActVers.Text = "500"
        TestDb.CallPrivate(F, "CmdAddAct_Click", F, EventArgs.Empty)
        ' The stored cost is the tariff's 800, not anything typed, while the payment 500 is taken
        ' from TxtActVers.
        Assert.Equal("4|Panoramique d'arcade P2|800|500|DR FORMS", TestDb.Q("SELECT typess + '|' + trt + '|' + CAST(cout AS varchar) + '|' + CAST(vers AS varchar) + '|' + med FROM Soins WHERE codep = @p0", P))
        ' Column 8 shows what is left to pay: 800 - 500 = 300.
        Assert.Equal("300", F.FlexPat.TextMatrix(1, 8))
        ' The file of a patient of another group shows that group's tariff.
        F.NPAT = NewPat("P2 FORMS Grp3")
        ' A Conv row naming the group in ST3 makes that group's patients use tarif3, set here to
        ' 600.
        TestDb.Q("DELETE FROM Conv; INSERT INTO Conv (ST3) VALUES ('P2 GRP'); UPDATE ListSoin SET tarif3 = 600 WHERE soin = 'Panoramique d''arcade P2'; UPDATE Patient SET groupe = 'P2 GRP' WHERE code = @p0", F.NPAT)
        F.LoadDosPat()
        ' LoadDosPat must be called again for the cost label to reflect the new patient's group.
        Assert.Equal("600", F.LblActCout.Text)
    End Sub

    <Fact>
    Sub R1_PlanningShowsSavedRdvInItsSlot()
        ' Slot number 21 is expected in the 10:30 row, and cfrm = 1 is expected to show as
        ' "Confirmé".
        TestDb.Q("INSERT INTO Planning (codep, patient, rdv, drdv, nh, med, cfrm) VALUES (0, 'R1 FORMS Pat', 'Détartrage', '2031-02-04', 21, 'DR FORMS RDV', 1)")
        Dim F = MyProject.Forms.FrmRDV
        F.Show()
        If Not F.TxtRdvMed.Items.Contains("DR FORMS RDV") Then F.TxtRdvMed.Items.Add("DR FORMS RDV")
        F.TxtRdvMed.SelectedItem = "DR FORMS RDV"
        F.DTPlan.Value = #2/4/2031#
        ' Each grid row after the header is joined as its first four columns separated by "|".
        Dim Rows = Enumerable.Range(1, F.FlexRDV.Rows - 1).Select(Function(i) String.Join("|", Enumerable.Range(0, 4).Select(Function(c) F.FlexRDV.TextMatrix(i, c))))
        Assert.Contains("10:30|R1 FORMS Pat|Détartrage|Confirmé", Rows)
        ' The next slot, 11:00, has no appointment, so its three text cells stay empty.
        Assert.Contains("11:00|||", Rows)
        ' Left hidden for a patient's file (FrmAddRDV's file button), then opened from the main screen's tile: no
        ' patient is preselected.
        F.RDVNPat = NewPat("R1 FORMS Pat")
        F.Hide()
        ' The tile's handler on FrmMain reopens the hidden FrmRDV, and the preselected patient set
        ' above must not carry over.
        TestDb.CallPrivate(MyProject.Forms.FrmMain, "CmdRDV1_Click", F, EventArgs.Empty)
        Assert.Equal("", F.LblRdvPat.Text)
    End Sub

    <Fact>
    Sub L1_SearchByPartOfNameFillsAddRdv()
        ' Leftover rows from earlier runs are removed so that the search below finds exactly one
        ' patient.
        TestDb.Q("DELETE FROM Patient WHERE patient = 'ZORGLUB Forms'")
        Dim P = NewPat("ZORGLUB Forms")
        ' Assigning Nothing makes My.Forms build a new FrmAddRDV on the next read, free of any
        ' earlier test's state.
        MyProject.Forms.FrmAddRDV = Nothing
        Dim A = MyProject.Forms.FrmAddRDV
        A.Show()
        ' FromFrm tells FrmListPat which form receives the chosen patient.
        PublicVar.FromFrm = "AddRDV"
        Dim L = MyProject.Forms.FrmListPat
        L.Show()
        ' A lower-case fragment from inside the name, spanning the space, is expected to match
        ' "ZORGLUB Forms".
        L.TxtFind.Text = "rglub f"
        Assert.Equal(2, L.FlexList.Rows)
        Assert.Equal("ZORGLUB Forms", L.FlexList.TextMatrix(1, 1))
        L.FlexList.Row = 1
        TestDb.CallPrivate(L, "CmdOK_Click", L, EventArgs.Empty)
        ' Confirming the list puts the chosen patient's code into FrmAddRDV's patient field.
        Assert.Equal(P.ToString, A.TxtNumPat.Text)
        A.Close()
    End Sub

    ' The token is the IV and the AES-CBC cipher of the code under the form's own key, in base64url.
    <Fact>
    Sub NewPatientLinkTokenDecryptsToTheCode()
        Dim F As New frmGenererLienNewPatient
        TestDb.Part(F, "txtCodeClient").Text = "12345"
        TestDb.CallPrivate(F, "btnGenerer_Click", F, EventArgs.Empty)
        ' The token is the text after "?t=". "-" and "_" are turned back into "+" and "/".
        Dim T = TestDb.Part(F, "txtLienResultat").Text.ToString.Split({"?t="}, StringSplitOptions.None)(1).Replace("-", "+").Replace("_", "/")
        ' Padding is restored to a multiple of four characters. For example, a 43-character token
        ' becomes 44 with one "=".
        Dim B = Convert.FromBase64String(T.PadRight(((T.Length + 3) \ 4) * 4, "="c))
        Dim Key = CStr(GetType(frmGenererLienNewPatient).GetField("SECRET_KEY", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing))
        Using Aes As Aes = Aes.Create()
            ' The key is the UTF-8 bytes of the form's private static field, and the first 16
            ' bytes of the token are the IV.
            Aes.Key = Text.Encoding.UTF8.GetBytes(Key) : Aes.IV = B.Take(16).ToArray()
            ' The bytes after the IV decrypt to the client code typed into the form.
            Assert.Equal("12345", Text.Encoding.UTF8.GetString(Aes.CreateDecryptor().TransformFinalBlock(B, 16, B.Length - 16)))
        End Using
        Assert.True(TestDb.Part(F, "btnCopier").Enabled)
    End Sub
End Class
