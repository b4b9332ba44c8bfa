Imports System.Drawing
Imports System.Windows.Forms
Imports Fennedex
Imports Fennedex.My

' Jobs A2, A3, A6 (FrmAddRDV) and I2, I3, I4 (FrmInfoPat) through the forms' own handlers, on the test database.
Public Class RdvInfoPatTests
    ''' <summary>
    ''' Every appointment made here uses this doctor, and the queries filter on it.
    ''' </summary>
    Const Med As String = "DR TEST RDV"

    Sub New()
        Init()
    End Sub

    Private Shared Function NewPat(Name As String, Optional Tel As String = Nothing) As Integer
        ' A missing phone is sent as DBNull, so the tel column is NULL; the new code comes back
        ' through OUTPUT INSERTED.
        Return CInt(Q("INSERT INTO Patient (dateeng, patient, tel) OUTPUT INSERTED.code VALUES ('2024-01-02', @p0, @p1)", Name, If(Tel, DBNull.Value)))
    End Function

    Private Shared Function NewRdv(Pat As Integer, NH As Integer) As Integer
        Return CInt(Q("INSERT INTO Planning (codep, patient, rdv, drdv, nh, med) OUTPUT INSERTED.num VALUES (@p0, 'X', 'Y', '2030-01-07', @p1, @p2)", Pat, NH, Med))
    End Function

    ' Raises a control's event as the user's action would (OnClick, OnLeave, OnKeyDown ...).
    Private Shared Sub Fire(C As Object, Evt As String, Optional E As EventArgs = Nothing)
        ' CallPrivate also searches non-public instance methods, so it reaches the protected On…
        ' raisers; with no args given, EventArgs.Empty is used.
        CallPrivate(C, "On" & Evt, If(E, EventArgs.Empty))
    End Sub

    ' FrmAddRDV as the planning opens it on a slot (FrmRDV.OuvrirRDV).
    Private Shared Function OpenRdv(Num As Integer, NH As Integer) As FrmAddRDV
        Init()
        ' Setting a My.Forms default instance to Nothing disposes it, so the next access builds a
        ' fresh form for each test.
        MyProject.Forms.FrmAddRDV = Nothing
        Dim A = MyProject.Forms.FrmAddRDV
        A.NumRDV = Num : A.NH = NH : A.ND = 2
        ' The time box shows the slot's time from GetHeure(NH) as HH:mm.
        A.DTRdv.Text = "2030-01-07" : A.TxtH.Text = GetHeure(NH).ToString("HH:mm") : A.TxtMed.Text = Med
        A.Show()
        Return A
    End Function

    Private Shared Function OpenInfoPat(Num As Object) As FrmInfoPat
        Init()
        PublicVar.FromFrm = ""
        MyProject.Forms.FrmInfoPat = Nothing
        Dim I = MyProject.Forms.FrmInfoPat
        I.Show()
        I.CmdClose.Select() ' as the buttons take the focus, so no LostFocus check runs when the form is let go
        ' TxtNum is set after Show, and this loads the patient's file into the form, as I2 checks
        ' through TxtPat.
        I.TxtNum.Text = Num
        Return I
    End Function

    <Fact>
    Sub A2_SaveNewRdvForPreselectedPatient()
        Dim P = NewPat("A2 PAT")
        ' The preselected patient is set before the form opens and reset straight after, so later
        ' tests open with none.
        MyProject.Forms.FrmRDV.RDVNPat = P
        Dim A = OpenRdv(0, 21)
        MyProject.Forms.FrmRDV.RDVNPat = 0
        A.TxtRDV.Text = "Détartrage d'urgence"
        Fire(A.CmdSave, "Click")
        ' The saved row carries the typed text and the patient's name from the file, joined as
        ' text|name.
        Assert.Equal("Détartrage d'urgence|A2 PAT", Q("SELECT rdv + '|' + patient FROM Planning WHERE codep = @p0 AND drdv = '2030-01-07' AND nh = 21 AND med = @p1", P, Med))
    End Sub

    <Fact>
    Sub A3_DeleteRemovesOnlyThatRdv()
        Dim P = NewPat("A3 PAT")
        ' Both appointments share the patient and the slot, so only a delete by num can leave R2
        ' in place.
        Dim R1 = NewRdv(P, 22), R2 = NewRdv(P, 22)
        Dim A = OpenRdv(R1, 22)
        CloseBoxes()
        Fire(A.CmdDel, "Click")
        Assert.Equal(0, CInt(Q("SELECT COUNT(*) FROM Planning WHERE num = @p0", R1)))
        Assert.Equal(1, CInt(Q("SELECT COUNT(*) FROM Planning WHERE num = @p0", R2)))
    End Sub

    <Fact>
    Sub A6_WaitingRoomOneRowPerDay()
        Dim P = NewPat("A6 PAT")
        ' At least two doctors are needed for the two menu items; an existing list of two or more
        ' is used as it is.
        If PublicVar.ListMeds.Count < 2 Then PublicVar.ListMeds.AddRange({"DR A6 1", "DR A6 2"})
        Dim A = OpenRdv(0, 23)
        A.TxtNumPat.Text = P
        Fire(A.Cmd4, "Click")
        A.MenuPatAttMed.DropDownItems(0).PerformClick()
        A.MenuPatAttMed.DropDownItems(1).PerformClick()
        Assert.Equal(1, CInt(Q("SELECT COUNT(*) FROM Attente WHERE codep = @p0", P)))
        ' The second choice changes the same day's row to the second doctor rather than adding a
        ' row.
        Assert.Equal(PublicVar.ListMeds(1), Q("SELECT med FROM Attente WHERE codep = @p0", P))
    End Sub

    <Fact>
    Sub I2_SaveNewThenExistingPatient()
        Dim I = OpenInfoPat("")
        I.TxtPat.Text = "NEW Patient" : I.TxtDDN.Text = "03/04/1990"
        Fire(I.CmdSave, "Click")
        ' After saving a new file, NumPatRDV holds its code.
        Dim Code = CInt(PublicVar.NumPatRDV)
        Assert.Equal("NEW Patient", Q("SELECT patient FROM Patient WHERE code = @p0", Code))
        ' A file with empty fields opens and saves after the confirmation.
        Dim P = NewPat("NULL FIELDS")
        I = OpenInfoPat(P)
        Assert.Equal("NULL FIELDS", I.TxtPat.Text)
        I.TxtDDN.Text = "05/06/1970" : I.TxtNote.Text = "allergie"
        CloseBoxes()
        Fire(I.CmdSave, "Click")
        Assert.Equal("allergie", Q("SELECT notes FROM Patient WHERE code = @p0", P))
    End Sub

    <Fact>
    Sub I3_NameCaseAndAgeToBirthDate()
        Dim I = OpenInfoPat(0)
        I.TxtPat.Text = "  doe   jane "
        Fire(I.TxtPat, "Leave")
        ' Leave trims and collapses the spaces, upper-cases the first word and capitalises the
        ' rest: "  doe   jane " becomes "DOE Jane".
        Assert.Equal("DOE Jane", I.TxtPat.Text)
        I.TxtDDN.Text = "35"
        Fire(I.TxtDDN, "KeyDown", New KeyEventArgs(Keys.Enter))
        ' Enter on a bare age of 35 replaces it with today's date 35 years back.
        Assert.Equal(Date.Today.AddYears(-35), CDate(I.TxtDDN.Text))
    End Sub

    <Fact>
    Sub I4_DuplicateNameAndPhoneWarn()
        Dim P = NewPat("DUPLI Cate", "0661 00 11 22")
        Dim I = OpenInfoPat(0)
        ' Case, spaces and digit grouping differ from the stored file, yet both boxes must flag
        ' it.
        I.TxtPat.Text = "Dupli  CATE" : I.TxtTel.Text = "066100 1122"
        Fire(I.TxtPat, "LostFocus")
        Fire(I.TxtTel, "LostFocus")
        Assert.Equal(Color.OrangeRed, I.TxtPat.Border.BorderColor)
        Assert.Equal(Color.OrangeRed, I.TxtTel.Border.BorderColor)
        ' The tooltip names the matching file, with two spaces after the colon.
        Assert.Contains("Dossier N° :  " & P, I.TT3.GetToolTip(I.TxtTel))
    End Sub
End Class
