Imports Fennedex
Imports MySqlConnector

' Jobs W1 (appointment copy) and W2 (cash statistics upload) through WebSend against the web stand-ins of stubs/web
' (MariaDB on rdv-sync.example with TLS, HTTPS /rdvapi/check and /cashapi/sync; clinic 1 allowed, clinic 2 not).
Public Class WebTests : Implements IDisposable
    Sub Dispose() Implements IDisposable.Dispose
        ' The clinic id is cleared after each test, so a test that forgets to set it does not
        ' inherit one.
        PublicVar.IdClinic = ""
    End Sub

    Shared Function Web(sql As String, ParamArray p() As Object) As Object
        ' SslMode VerifyFull requires TLS with a verified server certificate; the parameters are
        ' added before the connection opens.
        Using c As New MySqlConnection("Server=rdv-sync.example;Database=YOUR_DATABASE;User ID=YOUR_USER;Password=YOUR_PASSWORD;SslMode=VerifyFull"), m As New MySqlCommand(sql, c)
            For i = 0 To p.Length - 1 : m.Parameters.AddWithValue("@p" & i, p(i)) : Next
            c.Open()
            Return m.ExecuteScalar()
        End Using
    End Function

    Shared Function RdvRow(num As Integer) As Object
        ' The row comes back as one text of its columns joined by '|', or Nothing when no row
        ' matches, which the deletion checks rely on.
        Return Web("SELECT CONCAT_WS('|', id_clinic, id_med, dater, heurer, patient, tel, rdv, state) FROM RDV WHERE num_rdv=@p0 AND id_med=5", num)
    End Function

    ' Runs the program's async call as its message loop would: every continuation comes back to this thread (the forms'
    ' default instances are per thread) through a queue taken here until the task ends.
    Class OneThread : Inherits Threading.SynchronizationContext
        ReadOnly Q As New Concurrent.BlockingCollection(Of Action)
        Public Overrides Sub Post(d As Threading.SendOrPostCallback, s As Object)
            ' Only Post is queued; Send keeps the base behaviour and runs inline.
            Q.Add(Sub() d(s))
        End Sub
        Shared Function Run(Of T As Task)(f As Func(Of T)) As T
            Dim was = Current, c As New OneThread, a As Action = Nothing
            SetSynchronizationContext(c)
            Try
                ' f is called after the context is set, so every await inside it captures this
                ' context.
                Dim task = f()
                ' 1500 tries of up to 20 ms each give the task about 30 seconds when the queue
                ' stays empty.
                For i = 1 To 1500
                    If task.IsCompleted Then Exit For
                    If c.Q.TryTake(a, 20) Then a()
                Next
                Assert.True(task.IsCompleted)
                ' GetResult rethrows any exception the task ended with.
                task.GetAwaiter().GetResult()
                Return task
            Finally
                ' The previous context is restored even when the assertion or the task fails.
                SetSynchronizationContext(was)
            End Try
        End Function
    End Class

    <Fact> Sub W1_AppointmentCopiedChangedDeletedOnlyForAllowedClinic()
        ' The ADMIN profile's rdvapp value becomes the id_med of the rows sent, hence id_med=5 in
        ' the queries.
        TestDb.Q("UPDATE profils SET rdvapp = '5' WHERE nom = 'ADMIN'")
        Dim pat = TestDb.Q("INSERT INTO Patient (dateeng, patient, tel) OUTPUT INSERTED.code VALUES ('2030-01-02', 'W1 Patient', '0550000001')")
        Dim num = CInt(TestDb.Q("INSERT INTO Planning (codep, patient, rdv, drdv, hrdv, nh, med, cfrm) OUTPUT INSERTED.num VALUES (@p0, 'W1 Patient', 'Contrôle', '2030-01-03', '10:30', 21, 'ADMIN', 1)", pat))
        Dim R = Global.Fennedex.My.MyProject.Forms.FrmRDV
        If Not R.TxtRdvMed.Items.Contains("ADMIN") Then R.TxtRdvMed.Items.Add("ADMIN")
        R.TxtRdvMed.Text = "ADMIN"
        PublicVar.IdClinic = 1
        OneThread.Run(Function() WebSend.WebRDVSend(num.ToString, 0))
        Assert.Equal("True", R.lblSendWeb.Text)
        ' Time gains seconds, the appointment text gets " - ADMIN" appended, and cfrm is sent as
        ' the state.
        Assert.Equal("1|5|2030-01-03|10:30:00|W1 Patient|0550000001|Contrôle - ADMIN|1", RdvRow(num))
        TestDb.Q("UPDATE Planning SET hrdv = '11:00', rdv = 'Extraction', cfrm = 3 WHERE num = @p0", num)
        OneThread.Run(Function() WebSend.WebRDVSend(num.ToString, 0))
        Assert.Equal("1|5|2030-01-03|11:00:00|W1 Patient|0550000001|Extraction - ADMIN|3", RdvRow(num))
        ' After the change there is still one row, so a resend updates it rather than adding one.
        Assert.Equal(1L, Web("SELECT COUNT(*) FROM RDV WHERE num_rdv=@p0 AND id_med=5", num))
        OneThread.Run(Function() WebSend.SendDelAsync(1, 5, num))
        Assert.Null(RdvRow(num))
        PublicVar.IdClinic = 2
        ' Clinic 2 is refused: the label shows False and no row is written.
        OneThread.Run(Function() WebSend.WebRDVSend(num.ToString, 0))
        Assert.Equal("False", R.lblSendWeb.Text)
        Assert.Null(RdvRow(num))
    End Sub

    <Fact> Sub W2_CashPostedPerDayAndDoctorAsQueried()
        Dim d = Date.Today.AddDays(-3).ToString("yyyy-MM-dd")
        ' Earlier W2 acts are removed, so repeated runs do not add up.
        TestDb.Q("DELETE FROM Soins WHERE med = 'W2 MED'")
        Dim pat = TestDb.Q("INSERT INTO Patient (dateeng, patient) OUTPUT INSERTED.code VALUES (@p0, 'W2 Patient')", d)
        ' Pairs are paid amount and del flag; the deleted 900 is left out, giving 1200 + 800 =
        ' 2000 over 2 acts.
        For Each v In {({1200, 0}), ({800, 0}), ({900, 1})}
            TestDb.Q("INSERT INTO Soins (codep, dates, typess, trt, cout, med, vers, del) VALUES (@p0, @p1, 'Soin', 'Détartrage', 3000, 'W2 MED', @p2, @p3)", pat, d, v(0), v(1))
        Next
        ' The expected new-patient figure counts every patient registered that day, not only this
        ' one.
        Dim newPat = TestDb.Q("SELECT COUNT(code) FROM Patient WHERE dateeng = @p0", d)
        Web("DELETE FROM cash_sync WHERE med = 'W2 MED'")
        PublicVar.IdClinic = 1
        Assert.True(OneThread.Run(Function() WebSend.SendCash()).Result)
        ' The three acts collapse into one row for the day and doctor.
        Assert.Equal(1L, Web("SELECT COUNT(*) FROM cash_sync WHERE med = 'W2 MED'"))
        Assert.Equal(d & "|2000|2|" & newPat, Web("SELECT CONCAT_WS('|', dt_date, vers, nb_soins, new_pat) FROM cash_sync WHERE id_clinic = 1 AND med = 'W2 MED'"))
    End Sub
End Class
