Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Reflection
Imports Fennedex

' Printing: each job's own page handler drawn into bitmaps (100 dpi, so 1 px = 1/100 in, the print unit)
' for rows put in the test database. Jobs that go through a form or module print to the CUPS queue PDF (stubs/cups.sh).
Public Class PrintTests
    ' Acts of one patient on day d (one doctor, agent AG, 1000 due, 400 paid); returns the patient code.
    Shared Function Acts(d As Date, n As Integer) As Integer
        Dim p = CInt(TestDb.Q("INSERT INTO Patient (dateeng, patient) OUTPUT INSERTED.code VALUES (@p0, 'Print Patient')", d.ToString("yyyy-MM-dd")))
        For i = 1 To n
            ' The UPDATE sets num0 to num on every row whose num0 is still NULL, so each inserted
            ' act ends up with num0 equal to its own num.
            TestDb.Q("INSERT INTO Soins (codep, dates, typess, trt, cout, vers, med, agent, hvers, del) VALUES (@p0, @p1, '0', @p2, 1000, 400, 'DR P', 'AG', '10:30', 0);
                      UPDATE Soins SET num0 = num WHERE num0 IS NULL", p, d.ToString("yyyy-MM-dd"), "Soin " & i)
        Next
        Return p
    End Function

    Shared Function Rows(sql As String, d As Date) As DataTable
        Dim dt As New DataTable
        Using da As New SqlDataAdapter(sql, PublicVar.DataSRC)
            ' The caller's sql must use @d; it gets the same yyyy-MM-dd text that Acts writes.
            da.SelectCommand.Parameters.AddWithValue("@d", d.ToString("yyyy-MM-dd"))
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ' Calls the PrintPage handler as PrintDocument does, one bitmap per page, until HasMorePages is False.
    Shared Function Pages(target As Object, t As Type, handler As String, w As Integer, h As Integer, m As Margins) As Integer
        ' The flags find a private handler, shared or instance, so target may be Nothing for a
        ' shared one; a Public handler would not be found.
        Dim mi = t.GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static)
        Dim n = 0, more = True
        ' The cap of 20 ends the loop for a handler that never clears HasMorePages, and the count
        ' then comes back as 20.
        While more AndAlso n < 20
            Using bmp As New Bitmap(w, h)
                bmp.SetResolution(100, 100)
                Using g = Graphics.FromImage(bmp)
                    ' MarginBounds is the page less the margins: for 827 by 1169 with 40 all round
                    ' it is (40, 40, 747, 1089), and PageBounds is the whole bitmap.
                    Dim e As New PrintPageEventArgs(g, New Rectangle(m.Left, m.Top, w - m.Left - m.Right, h - m.Top - m.Bottom), New Rectangle(0, 0, w, h), Nothing)
                    mi.Invoke(target, {Nothing, e})
                    ' HasMorePages is read after each call, so the count includes the last page,
                    ' the one that left it False.
                    more = e.HasMorePages : n += 1
                End Using
            End Using
        End While
        Return n
    End Function

    Sub New()
        TestDb.Init()
        ' All three printer names point at the PDF queue, so jobs that really print in these tests
        ' go there.
        PublicVar.A4Printer = "PDF" : PublicVar.A5Printer = "PDF" : PublicVar.TKPrinter = "PDF"
    End Sub

    ' An A6 slip holds 18 acts, a ticket 25.
    <Fact> Sub C5_SlipA6AndTicketPageOn()
        ' The selected columns are a fixed patient label, the act text, the amount due, the amount
        ' paid and the balance, which Acts makes 600 on every row.
        Dim d As New Date(2032, 5, 3), sql = "SELECT 'Print Patient - 1', trt, cout, vers, cout - vers FROM Soins WHERE dates = @d"
        ' 25 acts fill one 18-act A6 page and carry 7 acts onto a second page.
        Acts(d, 25)
        Dim slip As New BonVersReportPrinter(Rows(sql, d), "03/05/2032", "Votre prochaine RDV : ", "", "PDF", 0, 0)
        ' 413 by 583 hundredths of an inch is the A6 sheet, with a 10 margin on the right and
        ' bottom only.
        Assert.Equal(2, Pages(slip, GetType(BonVersReportPrinter), "DrawA6Page", 413, 583, New Margins(0, 10, 0, 10)))
        ' The ten new acts share the day, so the query now returns 35 rows: 25 fill the first
        ' ticket and 10 go onto a second.
        Acts(d, 10)
        slip = New BonVersReportPrinter(Rows(sql, d), "03/05/2032", "", "", "PDF", 0, 0)
        Assert.Equal(2, Pages(slip, GetType(BonVersReportPrinter), "DrawTicketPage", 315, 1200, New Margins(10, 10, 10, 10)))
    End Sub

    <Fact> Sub C6_DetailedJournalPrintsAndPagesOn()
        Dim d As New Date(2032, 5, 4)
        Acts(d, 60)
        Assert.True(IsPrinterInstalled("PDF"), "CUPS queue PDF missing: run stubs/cups.sh")
        Dim F = Global.Fennedex.My.MyProject.Forms.FrmCaisse
        ' The day goes into TxtCaisse1 and the other two fields are emptied before the menu item
        ' runs the detailed journal.
        F.Show() : F.TxtCaisse1.Value = d : F.TxtCaisse2.Text = "" : F.TxtCaisse3.Text = ""
        F.MenujournalD.PerformClick()
        For Each n In {"currentPrintingRowIndex", "printingPageNumber"}
            ' The menu's own print run has moved these two private counters on; zeroing them makes
            ' Pages draw again from the first row and page.
            GetType(FrmCaisse).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(F, 0)
        Next
        ' 60 acts on the A4 sheet, 827 by 1169 with 40 margins, must make two pages.
        Assert.Equal(2, Pages(F, GetType(FrmCaisse), "PrintDocument_PrintPage", 827, 1169, New Margins(40, 40, 40, 40)))
    End Sub

    <Fact> Sub C7_SummaryJournalPagesOn()
        Dim d As New Date(2032, 5, 5)
        Acts(d, 70)
        Dim dt = Rows("SELECT '05/05/2032', med, typess, trt, 1, vers, agent FROM Soins WHERE dates = @d", d)
        Assert.Equal(2, Pages(New JournalReportPrinter(dt, "05/05/2032", "AG", "PDF"), GetType(JournalReportPrinter), "DrawPage", 827, 1169, New Margins(40, 40, 40, 40)))
    End Sub

    <Fact> Sub H2_HistoryPagesOn()
        Dim d As New Date(2032, 5, 6)
        Acts(d, 60)
        Dim dt = Rows("SELECT dates, 'Soin' AS typesoin, 'Print Patient' AS patient, trt AS Soin, med, cout AS Total, vers, cout - vers AS Reste FROM Soins WHERE dates = @d", d)
        Assert.Equal(2, Pages(New PrintHistoMed(dt, d, d, "DR P", "PDF"), GetType(PrintHistoMed), "OnPrintPage", 827, 1169, New Margins(35, 35, 35, 35)))
    End Sub

    <Fact> Sub MedicalCertificateIsOneA5Page()
        Assert.True(IsPrinterInstalled("PDF"), "CUPS queue PDF missing: run stubs/cups.sh")
        PrintCertificatM.ImprimerCertificatMedical("Print Patient", "42 ans", "F", "06/05/2032", "ADMIN")
        ' The handler lives in a module, so it is shared and is invoked with target Nothing on an
        ' A5 sheet of 583 by 827.
        Assert.Equal(1, Pages(Nothing, GetType(PrintCertificatM), "PD_PrintPage", 583, 827, New Margins(40, 40, 40, 40)))
        ' An A5 printer that isn't installed gets the module's own box.
        PublicVar.A5Printer = "Absente"
        ' This clears the captured texts and starts the timer, so the module's box is recorded and
        ' closed.
        TestDb.CloseBoxes()
        PrintCertificatM.ImprimerCertificatMedical("Print Patient", "42 ans", "F", "06/05/2032", "ADMIN")
        Assert.Equal({"L'imprimante A5 n'est pas disponible :" & vbCrLf & vbCrLf & "Absente"}, TestDb.Boxes)
    End Sub

    <Fact> Sub CtoPDF_WritesPdfBesideDocx()
        Dim dir = Path.Combine(Path.GetTempPath(), "ctopdf-test")
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "lettre.txt"), "Lettre de test")
        ' soffice converts the text file to docx headless, with a profile inside the test folder,
        ' and WaitForExit holds the test until the docx exists.
        Process.Start(New ProcessStartInfo("soffice", "-env:UserInstallation=file://" & dir & "/profile --headless --convert-to docx --outdir " & dir & " " & dir & "/lettre.txt") With {.UseShellExecute = False}).WaitForExit()
        ' Any PDF left by an earlier run is removed, so the assertion can only see the file CtoPDF
        ' writes.
        File.Delete(Path.Combine(dir, "lettre.pdf"))
        CtoPDF(Path.Combine(dir, "lettre.docx"))
        Assert.True(File.Exists(Path.Combine(dir, "lettre.pdf")))
    End Sub
End Class
