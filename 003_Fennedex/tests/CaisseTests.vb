Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Fennedex

' Cash register: FrmCaisse driven through its own handlers against the SQL stand-in's fresh G5 database.
' Each test works on a day of its own, so the rows of other tests never show in its grid.
Public Class CaisseTests
    ReadOnly F As FrmCaisse

    Sub New()
        TestDb.StopBoxes()
        TestDb.Init() : PublicVar.IdClinic = "" : PublicVar.UserName = "ADMIN" : PublicVar.UserType = 1
        PublicVar.ServerName = "127.0.0.1" : PublicVar.TKPrinter = "" : PublicVar.A4Printer = ""
        Global.Fennedex.My.MyProject.Forms.FrmCaisse = Nothing ' loaded anew for this user (Load sets the menus by user type)
        F = Global.Fennedex.My.MyProject.Forms.FrmCaisse
        F.Show()
        F.OpsTK.Checked = False
        Click(F.MenuV1)
    End Sub

    ' One act of patient P on day D, head of its own group; returns Soins.num.
    Shared Function Act(d As Date, pat As String, med As String, cout As Integer, vers As Integer, Optional oldnum As Integer = 0, Optional agent As String = "AG") As Integer
        Return TestDb.Q("DECLARE @p INT = (SELECT MAX(code) FROM Patient WHERE patient=@p1);
            IF @p IS NULL BEGIN INSERT INTO Patient (dateeng, patient) VALUES (@p0, @p1); SET @p = SCOPE_IDENTITY(); END
            INSERT INTO Soins (codep, dates, typess, trt, cout, vers, med, agent, oldnum, del) VALUES (@p, @p0, 'Soin', 'Détartrage', @p2, @p3, @p4, @p5, @p6, 0);
            DECLARE @n INT = SCOPE_IDENTITY(); UPDATE Soins SET num0=@n WHERE num=@n; SELECT @n",
            d.ToString("yyyy-MM-dd"), pat, cout, vers, med, agent, oldnum)
    End Function


    ' A day of the test's own, emptied first (the test database outlives a run).
    Shared Function Day(m As Integer, dd As Integer) As Date
        TestDb.Q("DELETE FROM Soins WHERE dates=@p0", New Date(2031, m, dd).ToString("yyyy-MM-dd"))
        Return New Date(2031, m, dd)
    End Function

    Sub Show(d As Date)
        F.TxtCaisse1.Value = d
        F.LoadCaisse()
    End Sub

    Function RowOf(num As Integer) As Integer
        For r = 1 To F.FlexCaisse.Rows - 1
            If F.FlexCaisse.TextMatrix(r, 0) = CStr(num) Then F.FlexCaisse.Col = 1 : F.FlexCaisse.Row = r : Return r
        Next
        Return -1
    End Function

    ' The menu item's Click as the user's choice raises it (ToolStrip items of a menu that isn't open may not click).
    Sub Click(item As ToolStripItem)
        TestDb.CallPrivate(F, item.Name & "_Click", item, EventArgs.Empty)
    End Sub

    ' Answers the next modal boxes the program opens, in turn: InputBox text, or the default button of a MsgBox.
    Shared Function Answer(ParamArray texts() As String) As Timer
        Dim i = 0, last As Form = Nothing
        Dim before = Application.OpenForms.Cast(Of Form).ToList()
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim box = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x IsNot last AndAlso Not before.Contains(x))
                               If box Is Nothing OrElse Not box.Visible Then Exit Sub ' not yet shown: its controls may still be missing
                               ' The answer is typed, then confirmed on a later tick, once the box's own default text is in.
                               Dim tb = box.Controls.OfType(Of TextBox).FirstOrDefault()
                               If tb IsNot Nothing AndAlso tb.Text <> texts(i) Then tb.Text = texts(i) : Exit Sub
                               last = box
                               Dim ok = If(TryCast(box.AcceptButton, Button), box.Controls.OfType(Of Button).First())
                               ok.PerformClick()
                               i += 1 : If i = texts.Length Then t.Stop()
                           End Sub
        t.Start()
        Return t
    End Function

    <Fact> Sub C1_TotalsByPaymentTypeAndMaskForAgents()
        Dim d = Day(1, 6)
        Act(d, "C1 Patient", "DR A", 500, 100, 0) : Act(d, "C1 Patient", "DR A", 500, 200, 1) : Act(d, "C1 Patient", "DR B", 500, 300, 2)
        TestDb.Q("UPDATE Soins SET del=1 WHERE num=@p0", Act(d, "C1 Patient", "DR B", 900, 900))
        Show(d)
        Assert.Equal(3, F.FlexCaisse.Rows - 1)
        Assert.Equal("3", F.TxtCaisse5.Text)
        Assert.Equal((600).ToString("N0"), F.TxtCaisse4.Text)
        Assert.Equal("Espèce : 100" & vbTab & "     CIB : 200" & vbTab & "     Chèque : 300", F.LblInfosTTL.Tag)
        Assert.True(F.FlexCaisse.ColHidden(0) AndAlso F.FlexCaisse.ColHidden(11) AndAlso F.FlexCaisse.ColHidden(14))
        PublicVar.UserType = 3
        F.LoadCaisse()
        Assert.Equal("*** ***", F.TxtCaisse4.Text)
    End Sub

    <Fact> Sub C4_PaymentTypedInGridWritesVersAndAgent()
        Dim d = Date.Today
        Dim n = Act(d, "C4 Patient", "DR A", 800, 0, agent:="")
        Show(d)
        Dim r = RowOf(n)
        F.FlexCaisse.Col = 6
        F.FlexCaisse.TextMatrix(r, 6) = "450"
        F.FlexCaisse.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        GetType(FrmCaisse).GetMethod("FlexCaisse_AfterEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(F, {F.FlexCaisse, New C1.Win.C1FlexGrid.RowColEventArgs(r, 6)})
        Assert.Equal(450, CInt(TestDb.Q("SELECT vers FROM Soins WHERE num=@p0", n)))
        Assert.Equal("ADMIN", TestDb.Q("SELECT agent FROM Soins WHERE num=@p0", n))
        Assert.Equal("450", F.FlexCaisse.TextMatrix(RowOf(n), 6))
    End Sub

    <Fact> Sub C9_RowMenuChangesAmountDatePaymentTypeAndDeletes()
        Dim d = Day(2, 3) : Day(2, 4)
        Dim n = Act(d, "C9 Patient", "DR A", 700, 100)
        Show(d) : RowOf(n)
        ' Mono at times ends a run's first input box before it is drawn; the user then asks again.
        For attempt = 1 To 2
            RowOf(n) : Dim t = Answer("250") : Click(F.MenuModVers) : t.Stop()
            If CInt(TestDb.Q("SELECT vers FROM Soins WHERE num=@p0", n)) = 250 Then Exit For
        Next
        Assert.Equal(250, CInt(TestDb.Q("SELECT vers FROM Soins WHERE num=@p0", n)))
        RowOf(n) : Click(F.PaiCIB)
        Assert.Equal(1, CInt(TestDb.Q("SELECT oldnum FROM Soins WHERE num=@p0", n)))
        Assert.Contains("CIB : 250", CStr(F.LblInfosTTL.Tag))
        RowOf(n) : Answer(d.AddDays(1).ToShortDateString()) : Click(F.MenuModeDate)
        Assert.Equal(d.AddDays(1), CDate(TestDb.Q("SELECT dates FROM Soins WHERE num=@p0", n)))
        Assert.Equal(-1, RowOf(n))
        Show(d.AddDays(1)) : RowOf(n)
        Answer("Yes") : Click(F.MenuCaisseDel)
        Assert.Equal(1, CInt(TestDb.Q("SELECT del FROM Soins WHERE num=@p0", n)))
        Assert.Equal(0, F.FlexCaisse.Rows - 1)
    End Sub

    <Fact> Sub C9_DeleteRefusedWhileFollowUpsExist()
        Dim d = Day(2, 10)
        Dim n = Act(d, "C9b Patient", "DR A", 700, 100)
        TestDb.Q("UPDATE Soins SET num0=(SELECT num0 FROM Soins WHERE num=@p0) WHERE num=@p1", n, Act(d, "C9b Patient", "DR A", 0, 50))
        Show(d) : RowOf(n)
        Answer("Yes", "OK") : Click(F.MenuCaisseDel)
        Assert.Equal(0, CInt(TestDb.Q("SELECT del FROM Soins WHERE num=@p0", n)))
    End Sub

    <Fact> Sub C3_PivotTotalsPerDoctorEqualTheRows()
        Dim d = Day(3, 3)
        Act(d, "C3 Patient", "DR A", 0, 100, agent:="AG1") : Act(d, "C3 Patient", "DR A", 0, 40, agent:="AG2")
        Act(d, "C3 Patient", "DR B", 0, 70, agent:="AG1")
        TestDb.Q("UPDATE Soins SET del=1 WHERE num=@p0", Act(d, "C3 Patient", "DR C", 0, 999, agent:="AG3"))
        Show(d)
        Click(F.MenuV3)
        Dim g = F.FlexCaisse
        Dim totals = Enumerable.Range(1, g.Rows - 1).ToDictionary(Function(r) g.TextMatrix(r, 0), Function(r) Val(g.TextMatrix(r, g.Cols - 1)))
        Assert.Equal(New Dictionary(Of String, Double) From {{"DR A", 140}, {"DR B", 70}}, totals)
        Click(F.MenuV2)
        Assert.Equal(3, F.FlexCaisse.Rows - 1)
    End Sub

    <Fact> Sub C8_SendToDoctorOpensWhatsAppWithHisNumber()
        TestDb.Q("UPDATE Profils SET telpro=@p0 WHERE nom='ADMIN'", "0555123456")
        Dim log = IO.Path.GetTempFileName()
        Environment.SetEnvironmentVariable("XDG_OPEN_LOG", log)
        Dim d = Day(5, 5)
        Act(d, "C8 PAT", "ADMIN", 1000, 500)
        F.TxtCaisse1.Value = d
        TestDb.CallPrivate(F, "LoadLists")
        F.TxtCaisse2.Text = "ADMIN"
        TestDb.CallPrivate(F, "MenujournalSend_Click", F, EventArgs.Empty)
        For i = 1 To 50
            If IO.File.ReadAllText(log) <> "" Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.StartsWith("https://web.whatsapp.com/send?phone=+213555123456&text=Historique", IO.File.ReadAllText(log))
    End Sub
End Class
