Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Fennedex
Imports Fennedex.My

' History: FrmHisto driven through its own handlers on the test database. Each test works on a month
' of 2033 and on names of its own, so the rows of other tests never show in its grids.
Public Class HistoTests
    ' Names of this run, so that the rows of an earlier run on the same database never match.
    Shared ReadOnly Tag As String = Guid.NewGuid().ToString("N").Substring(0, 6)
    Shared ReadOnly Busy As FieldInfo = GetType(FrmHisto).GetField("_backgroundWorker", BindingFlags.NonPublic Or BindingFlags.Instance)

    Sub New()
        TestDb.Init()
        PublicVar.IdClinic = "" : PublicVar.UserName = "ADMIN" : PublicVar.UserType = 1
        If Not PublicVar.ListMeds.Contains("DR H") Then PublicVar.ListMeds.Add("DR H")
    End Sub

    ' A new patient and its acts recorded by the program's SaveActe (type, soin, payment); returns the code.
    Shared Function Patient(name As String, groupe As String, d As Date, ParamArray acts() As Object) As Integer
        TestDb.Q("IF NOT EXISTS (SELECT * FROM ListSoin WHERE soin = 'H Couronne') INSERT INTO ListSoin (soin, types, tarif0) VALUES ('H Couronne', 1, 30000), ('H Detartrage', 0, 3000)")
        Dim p = CInt(TestDb.Q("INSERT INTO Patient (dateeng, patient, groupe) OUTPUT INSERTED.code VALUES (@p0, @p1, @p2)", d, name, groupe))
        For i = 0 To acts.Length - 1 Step 3
            Module1.SaveActe(d, acts(i), p, acts(i + 1), acts(i + 2), "DR H", "AG", p)
        Next
        Return p
    End Function

    ' A new FrmHisto as the patient file opens it, once its first search has come back.
    Shared Function Open(Optional tab As Integer = 0) As FrmHisto
        ' The search worker hands its rows back through the forms context of this thread.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        MyProject.Forms.FrmHisto = Nothing
        Dim F = MyProject.Forms.FrmHisto
        F.Show()
        Wait(F)
        F.TabHisto.SelectedIndex = tab
        Application.DoEvents()
        Return F
    End Function

    Shared Sub Wait(F As FrmHisto)
        Application.DoEvents()
        While CType(Busy.GetValue(F), System.ComponentModel.BackgroundWorker).IsBusy
            Application.DoEvents()
        End While
        Application.DoEvents()
    End Sub

    Shared Sub Search(F As FrmHisto, d As Date, rs As String)
        F.TxtH0.Value = d : F.TxtH3.Value = d.AddDays(27) : F.TxtHist5.Text = rs
        F.CmdSearchHisto.PerformClick()
        Wait(F)
    End Sub

    <Fact> Sub H1_TypeFilterRowsAndCountersForAKeywordInsideTheName()
        Dim d As New Date(2033, 1, 3)
        Patient("H1 " & Tag & " Amina", "", d, 0, "H Detartrage", 3000, 1, "H Couronne", 10000)
        Dim F = Open()
        F.MenuF0.Checked = False
        Search(F, d, Tag.Substring(1) & " Ami")
        Assert.Equal(2, F.FlexHisto.Rows)
        Assert.StartsWith("H Couronne", F.FlexHisto.TextMatrix(1, 4))
        Assert.Equal(Format(20000, "#,##"), F.FlexHisto.TextMatrix(1, 8))
        Assert.Equal({"1", "1", Format(10000, "#,##"), Format(10000, "#,##")}, {F.InfosC0.Text, F.InfosC1.Text, F.InfosC2.Text, F.InfosC3.Text})
    End Sub

    ' A group picked as keyword finds its patients in the grid as in the counters.
    <Fact> Sub H1_GroupKeywordListsTheGroupsRows()
        Dim d As New Date(2033, 2, 7)
        Patient("H1 Group One", "G" & Tag, d, 0, "H Detartrage", 3000)
        Patient("H1 Other", "", d, 0, "H Detartrage", 3000)
        Dim F = Open()
        Search(F, d, "G" & Tag)
        Assert.Equal(2, F.FlexHisto.Rows)
        Assert.Equal("H1 Group One - G" & Tag, F.FlexHisto.TextMatrix(1, 3))
        Assert.Equal("1", F.InfosC1.Text)
        ' Enter in a date field searches again with the keyword kept: the next month has none of its rows.
        F.TxtH0.Value = d.AddMonths(1) : F.TxtH3.Value = d.AddMonths(1)
        TestDb.CallPrivate(F.TxtH3, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Wait(F)
        Assert.Equal(1, F.FlexHisto.Rows)
        Assert.Equal("G" & Tag, F.TxtHist5.Text)
    End Sub

    ' A later payment of an act shows the care of the act it pays, and its patient counts once.
    <Fact> Sub H1_PaymentRowShowsTheCareItPays()
        Dim d As New Date(2033, 6, 6)
        Dim p = Patient("H1 Pay " & Tag, "", d, 1, "H Couronne", 10000)
        TestDb.Q("INSERT INTO Soins (codep, dates, typess, trt, vers, med, num0, del) SELECT codep, @p1, typess, '', 5000, med, num, 0 FROM Soins WHERE codep = @p0", p, d.AddDays(1))
        Dim F = Open()
        Search(F, d, "H1 Pay " & Tag)
        Assert.Equal(3, F.FlexHisto.Rows)
        Assert.StartsWith("H Couronne", F.FlexHisto.TextMatrix(2, 4))
        Assert.Equal("1", F.InfosC1.Text)
    End Sub

    <Fact> Sub H5_DoubleClickOnThePatientOpensItsFile()
        Dim d As New Date(2033, 3, 7)
        Dim p = Patient("H5 " & Tag, "", d, 0, "H Detartrage", 3000)
        Dim F = Open()
        Search(F, d, "H5 " & Tag)
        F.FlexHisto.Col = 3 : F.FlexHisto.Row = 1
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F.FlexHisto, {EventArgs.Empty})
        Assert.Equal(p, MyProject.Forms.FrmPat.NPAT)
        Assert.False(F.Visible)
    End Sub

    ' The purchase typed in the Achat cell reaches SuivPrt whole, with the state, and the totals show them.
    <Fact> Sub H6_AfterEditWritesSuivPrt()
        Dim d As New Date(2033, 4, 4)
        Dim p = Patient("H6 " & Tag, "", d, 1, "H Couronne", 5000)
        Dim F = Open(1)
        F.TxtHPrt0.Value = d : F.TxtHPrt1.Value = d : F.TxtHPrt4.Text = "H6 " & Tag
        F.CmdHPrtFind.PerformClick()
        Assert.Equal(2, F.FlexSuivPrt.Rows)
        F.FlexSuivPrt.TextMatrix(1, 12) = "12000" : F.FlexSuivPrt.TextMatrix(1, 14) = "Livrée"
        F.FlexSuivPrt.Col = 12 : F.FlexSuivPrt.Row = 1
        GetType(FrmHisto).GetMethod("FlexSuivPrt_AfterEdit", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, {F.FlexSuivPrt, New C1.Win.C1FlexGrid.RowColEventArgs(1, 12)})
        Assert.Equal("Livrée", TestDb.Q("SELECT stat FROM SuivPrt JOIN Soins ON Soins.num = SuivPrt.nprt WHERE Soins.codep = @p0 AND SuivPrt.tarif = 12000", p))
        Assert.Equal(Format(12000, "#,##"), F.TxtHPrt9.Text)
        Assert.Equal(Format(5000 - 12000, "#,##"), F.TxtHPrt10.Text)
        Assert.Equal("0 en cours , 1 livrées", F.TxtHPrt11.Text)
    End Sub

    <Fact> Sub H7_UnpaidListsOnlyRowsWithAReste()
        Dim d As New Date(2033, 5, 2)
        Patient("H7 " & Tag, "", d, 0, "H Detartrage", 3000, 1, "H Couronne", 10000)
        Dim F = Open(2)
        F.TxtCdr0.Value = d : F.TxtCdr1.Value = d : F.TxtCdr3.Text = "H7 " & Tag
        F.CmdImpFind.PerformClick()
        Assert.Equal(2, F.FlexCRD.Rows)
        Assert.Equal("H Couronne", F.FlexCRD.TextMatrix(1, 4))
        Assert.Equal({"1", Format(20000, "#,##")}, {F.TxtCdr4.Text, F.TxtCdr5.Text})
    End Sub

    ' Export.ExportToExcel asks for the file (answered here) and writes the visible cells of the grid, packed to the left.
    <Fact> Sub H4_XlsxHoldsTheGridsRows()
        Dim d As New Date(2033, 6, 6)
        Patient("H4 " & Tag, "", d, 1, "H Couronne", 1000)
        Dim F = Open(2)
        F.TxtCdr0.Value = d : F.TxtCdr1.Value = d : F.TxtCdr3.Text = "H4 " & Tag
        F.CmdImpFind.PerformClick()
        Dim xlsx = Path.Combine(Path.GetTempPath(), "H4_" & Guid.NewGuid().ToString("N") & ".xlsx")
        Dim T As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               Dim box = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal)
                               If box Is Nothing Then Exit Sub
                               Dim name = All(box).OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                               If name IsNot Nothing Then name.Text = xlsx
                               Dim ok = If(TryCast(box.AcceptButton, Button), All(box).OfType(Of Button).First())
                               ok.PerformClick()
                               If name Is Nothing Then T.Stop()
                           End Sub
        T.Start()
        F.CmdImpExp.PerformClick()
        Using x As New OfficeOpenXml.ExcelPackage(New FileInfo(xlsx))
            Dim ws = x.Workbook.Worksheets(1)
            Assert.Equal("Patient", ws.Cells(1, 2).Text)
            Assert.Equal("H4 " & Tag, ws.Cells(2, 2).Text)
            Assert.Equal(F.FlexCRD.TextMatrix(1, 7), ws.Cells(2, 7).Text)
            Assert.Equal(F.FlexCRD.TextMatrix(1, 1), ws.Cells(2, 1).Text)
            Assert.Equal("", ws.Cells(3, 2).Text)
        End Using
    End Sub

    Shared Function All(c As Control) As List(Of Control)
        Dim l As New List(Of Control)
        For Each x As Control In c.Controls
            l.Add(x) : l.AddRange(All(x))
        Next
        Return l
    End Function

    <Fact> Sub H8_TabsByUserType()
        PublicVar.UserType = 2 : PublicVar.UserName = "DR H"
        Dim F = Open()
        F.TabHisto.SelectedIndex = 2
        Assert.Equal(0, F.TabHisto.SelectedIndex)
        Assert.Equal("DR H", F.TxtHist4.Text)
        Assert.False(F.TxtHist4.Enabled OrElse F.CmdHistoPrint.Enabled OrElse F.CmdHistoExport.Enabled)
        PublicVar.UserType = 3
        F = Open()
        F.TabHisto.SelectedIndex = 0
        Assert.Equal(2, F.TabHisto.SelectedIndex)
    End Sub
End Class
