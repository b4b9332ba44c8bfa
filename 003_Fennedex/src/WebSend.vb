' Pushes appointment, doctor and daily cash data from the local clinic database to a remote MySQL
' store and web API, and fetches booking links, review links and a QR image for a clinic. Sending
' an appointment runs WebRDVSend, then GetMedApp on the doctor text in FrmRDV, then
' CheckAccessAsync against the web API, then SendUpsertAsync, which reads the local Planning row
' and upserts it into the remote RDV table. WebRDVDel passes the same access check before
' SendDelAsync. SendCash groups the last seven days of Soins by date and doctor and posts each
' group through SendCashAsync. The shared Http client and its cookie container carry any session
' set by EnsureLoginAsync into later calls made through Http.
Imports System.Net.Http
Imports System.Net
Imports System.Net.Http.Headers
Imports System.Text
Imports System.Text.Json
Imports MySqlConnector
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates

Public Module WebSend
    ' ====== CONFIG ======
    Private Const BaseUrl As String = "https://rdv-sync.example/rdvapi"   ' <- change if needed

    ' ====== HTTP client (reused) ======
    Private ReadOnly Handler As New HttpClientHandler With {
        .CookieContainer = New CookieContainer(),
        .AutomaticDecompression = DecompressionMethods.GZip Or DecompressionMethods.Deflate
    }

    ''' <summary>
    ''' A single client is reused for the whole process; its 15-second timeout applies to each
    ''' request, and a timeout surfaces as TaskCanceledException, which CheckAccessAsync turns into
    ''' False.
    ''' </summary>
    Private ReadOnly Http As New HttpClient(Handler) With {
        .Timeout = TimeSpan.FromSeconds(15)
    }

    ''' <summary>
    ''' Set only after a successful login and never cleared in this module, so an expired server
    ''' session is not detected here.
    ''' </summary>
    Private _loggedIn As Boolean = False

    ''' <summary>
    ''' Sets the ut column of one remote med row chosen by clinic and doctor. The untyped arguments
    ''' are converted by the Int32 parameters. Any failure, including a conversion or connection
    ''' error, is swallowed, and a call that matches no row is not reported either, so the caller
    ''' cannot tell whether anything changed.
    ''' </summary>
    Public Async Function UpdateMedWebType(idclinic, idmed, tp) As Task
        Try
            Dim sSQL = "Update med set ut=@ut where id_med=@id_med and id_clinic=@id_clinic"
            Dim src = "Server=rdv-sync.example;Port=3306;Database=YOUR_DATABASE;User ID=YOUR_USER;Password=YOUR_PASSWORD;default command timeout=999;SslMode=VerifyFull;"
            Using mysqlcon As New MySqlConnection(src)
                Await mysqlcon.OpenAsync()
                Using mysqlcom = New MySqlCommand(sSQL, mysqlcon)
                    With mysqlcom
                        .CommandTimeout = 999
                        .Parameters.Add("@id_clinic", MySqlDbType.Int32).Value = idclinic
                        .Parameters.Add("@id_med", MySqlDbType.Int32).Value = idmed
                        .Parameters.Add("@ut", MySqlDbType.Int32).Value = tp
                        Await .ExecuteNonQueryAsync()
                    End With
                End Using
            End Using
            ' Closes the shared PublicVar.con on both the success and the error path; the MySQL
            ' connection opened here is disposed by its Using block.
            PublicVar.con.Close()
        Catch ex As Exception : PublicVar.con.Close()
        End Try
    End Function

    ''' <summary>
    ''' X is the local appointment number as text; CInt(X) throws on non-numeric text, and the Catch
    ''' appends the exception to the label and shows it. Awaits here resume on the caller's context,
    ''' so the label updates after CheckAccessAsync run where they started, even though
    ''' CheckAccessAsync itself uses ConfigureAwait(False).
    ''' </summary>
    Public Async Function WebRDVSend(X As String, UT As Integer) As Task
        GetMedApp(FrmRDV.TxtRdvMed.Text)
        ' Blank identifiers end the call silently, before the label is cleared, so the label keeps
        ' its previous text.
        If Trim(PublicVar.IdClinic.ToString) = "" OrElse Trim(PublicVar.IdMed.ToString) = "" Then Return
        FrmRDV.lblSendWeb.Text = ""
        Try
            Dim ok As Boolean = Await CheckAccessAsync(CInt(PublicVar.IdClinic), CInt(PublicVar.IdMed))
            ' The label shows "True" or "False" from the access check; on False nothing is sent.
            FrmRDV.lblSendWeb.Text = ok.ToString
            If Not ok Then Return
            ' Exceptions rethrown by SendUpsertAsync land in the Catch below, so a failed upsert
            ' is shown to the user rather than lost.
            Await SendUpsertAsync(PublicVar.IdClinic, PublicVar.IdMed, CInt(X), UT)
        Catch ex As Exception
            FrmRDV.lblSendWeb.Text &= vbCrLf & ex.ToString
            MessageBox.Show(ex.ToString, "WebRDVSend : ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ' ===================== 1) LOGIN ONCE PER CLINICX =====================
    Public Async Function EnsureLoginAsync() As Task
        If _loggedIn Then Return  ' already logged in this session

        ' Posts the credentials as JSON. On a non-success status it throws with the code, reason
        ' and body, leaving _loggedIn False so the next call tries again.
        Dim url As String = $"{BaseUrl}/auth/login"
        Dim payload As String = System.Text.Json.JsonSerializer.Serialize(
            New With {.username = "LOGIN_USER", .password = "LOGIN_PASS"}
        )

        Using content As New StringContent(payload, Encoding.UTF8, "application/json")
            Using resp As HttpResponseMessage = Await Http.PostAsync(url, content).ConfigureAwait(False)
                Dim body = Await resp.Content.ReadAsStringAsync().ConfigureAwait(False)
                If Not resp.IsSuccessStatusCode Then
                    Throw New Exception($"LOGIN failed: {CInt(resp.StatusCode)} {resp.ReasonPhrase} | {body}")
                End If
            End Using
        End Using

        _loggedIn = True
    End Function

    ' ===================== 2) CHECK ACCESS (GET /check or POST /check) =====================
    Public Async Function CheckAccessAsync(idClinic As Integer, idMed As Integer) As Task(Of Boolean)
        ' Returns True only for a 2xx response whose JSON root object has an "ok" property that is
        ' a JSON boolean true. For example {"ok":true} gives True, {"ok":"true"} gives False
        ' because the value is a string, and a non-JSON body, an array root, a network error or a
        ' timeout all throw and are caught, giving False.
        Try
            Dim url = $"{BaseUrl}/check?id_clinic={idClinic}&id_med={idMed}"
            Using resp As HttpResponseMessage = Await Http.GetAsync(url).ConfigureAwait(False)
                Dim body = Await resp.Content.ReadAsStringAsync().ConfigureAwait(False)
                If Not resp.IsSuccessStatusCode Then Return False

                Using doc As JsonDocument = JsonDocument.Parse(body)
                    Dim okElem As JsonElement
                    If doc.RootElement.TryGetProperty("ok", okElem) Then
                        If okElem.ValueKind = JsonValueKind.True OrElse okElem.ValueKind = JsonValueKind.False Then
                            Return okElem.GetBoolean()
                        End If
                    End If
                End Using
            End Using
        Catch
        End Try
        Return False
    End Function

    ' ===================== 3) SEND POST (upsert + optional update planning) =====================
    Public Async Function SendUpsertAsync(idcln As Integer, idMd As Integer, nRdv As Integer, UT As Integer) As Task
        Dim webName As String = ""     ' patient (name)
        Dim tel As String = ""
        Dim desc As String = ""        ' rdv (description)
        Dim state As Integer = 0       ' planning.cfrm
        Dim t As DateTime
        Dim h As TimeSpan
        Try
            'Select data from planification
            PublicVar.SSQL = "SELECT Planning.drdv, Planning.hrdv, Planning.patient, Patient.tel, concat(Planning.rdv,' - ', Planning.med) , Planning.cfrm, Planning.num FROM Patient INNER JOIN Planning ON Patient.code = Planning.codep WHERE Planning.num =" & nRdv
            Conn(PublicVar.DataSRC.ToString, PublicVar.SSQL.ToString)
            ' The row is read from PublicVar.RD after Conn runs; a Nothing reader is handled the
            ' same way as an empty result.
            If PublicVar.RD IsNot Nothing AndAlso PublicVar.RD.Read Then
                ' Date and time are read without null checks; a null throws, the Catch passes
                ' it on to the caller, and nothing is sent.
                t = PublicVar.RD.GetDateTime(0)
                h = PublicVar.RD.GetTimeSpan(1)
                webName = If(PublicVar.RD.IsDBNull(2), "", PublicVar.RD(2).ToString)
                tel = If(PublicVar.RD.IsDBNull(3), "", PublicVar.RD(3).ToString)
                desc = If(PublicVar.RD.IsDBNull(4), "", PublicVar.RD(4).ToString)
                ' A null cfrm is sent as state 0; null text columns are sent as empty strings.
                state = If(PublicVar.RD.IsDBNull(5), 0, Convert.ToInt32(PublicVar.RD(5)))
            Else
                ' Nothing is written remotely when the row is missing; the method returns without
                ' raising, so WebRDVSend reports no error.
                FrmRDV.lblSendWeb.Text &= vbCrLf & "No records"
                Return
            End If
            Dim src = "Server=rdv-sync.example;Port=3306;Database=YOUR_DATABASE;User ID=YOUR_USER;Password=YOUR_PASSWORD;default command timeout=999;SslMode=VerifyFull;"

            ' Whether a repeat send updates instead of inserting depends on a unique or primary
            ' key on RDV; when one fires, id_med and num_rdv keep their stored values while date,
            ' time, patient, tel, rdv, state and id_clinic are overwritten.
            Dim sSQL = "INSERT INTO RDV (id_clinic, id_med, dater, heurer, patient, tel, rdv, state, num_rdv) VALUES (@id_clinic, @id_med, @dater, @heurer, @patient, @tel, @rdv, @state, @num_rdv) ON DUPLICATE KEY UPDATE id_clinic=VALUES(id_clinic), dater=VALUES(dater), heurer=VALUES(heurer), patient=VALUES(patient), tel=VALUES(tel), rdv=VALUES(rdv), state=VALUES(state);"

            Using mysqlcon As New MySqlConnection(src)
                Await mysqlcon.OpenAsync()

                Using mysqlcom = New MySqlCommand(sSQL, mysqlcon)
                    With mysqlcom
                        .CommandTimeout = 999
                        .Parameters.Add("@id_clinic", MySqlDbType.Int32).Value = idcln
                        .Parameters.Add("@id_med", MySqlDbType.Int32).Value = idMd
                        .Parameters.Add("@num_rdv", MySqlDbType.Int32).Value = nRdv
                        ' Only the date part of drdv is sent; the time comes separately from the
                        ' hrdv column as a TimeSpan.
                        .Parameters.Add("@dater", MySqlDbType.Date).Value = t.Date
                        .Parameters.Add("@heurer", MySqlDbType.Time).Value = h
                        .Parameters.Add("@patient", MySqlDbType.VarChar).Value = webName
                        .Parameters.Add("@tel", MySqlDbType.VarChar).Value = tel
                        .Parameters.Add("@rdv", MySqlDbType.VarChar).Value = desc
                        .Parameters.Add("@state", MySqlDbType.Int32).Value = state
                        Await .ExecuteNonQueryAsync
                    End With
                End Using
            End Using
            PublicVar.con.Close()
        Catch ex As Exception : PublicVar.con.Close()
            ' Rethrows with the original stack after closing the shared connection, so WebRDVSend
            ' can display it.
            Throw
        End Try
    End Function

    ' ===================== OPTIONAL: DELETE RDV BY MED =====================
    Public Async Function DeleteRdvByMedAsync(idMd As Integer) As Task
        Try
            Dim sSQL = "DELETE FROM RDV WHERE id_med = @id_med;"
            Dim src = "Server=rdv-sync.example;Port=3306;Database=YOUR_DATABASE;User ID=YOUR_USER;Password=YOUR_PASSWORD;default command timeout=999;SslMode=VerifyFull;"
            Using mysqlcon As New MySqlConnection(src)
                Await mysqlcon.OpenAsync()
                Using mysqlcom = New MySqlCommand(sSQL, mysqlcon)
                    With mysqlcom
                        .CommandTimeout = 999
                        .Parameters.Add("@id_med", MySqlDbType.Int32).Value = idMd
                        Await .ExecuteNonQueryAsync
                    End With
                End Using
            End Using
        Catch ex2 As Exception
        End Try
    End Function

    ''' <summary>
    ''' As an Async Sub, callers cannot await it or learn the outcome; every exception, including
    ''' CInt on a non-numeric X, is swallowed. Unlike WebRDVSend, it does not check for blank
    ''' identifiers before converting them.
    ''' </summary>
    Public Async Sub WebRDVDel(X)
        Try
            GetMedApp(FrmRDV.TxtRdvMed.Text)
            Dim ok As Boolean = Await CheckAccessAsync(CInt(PublicVar.IdClinic), CInt(PublicVar.IdMed))
            If Not ok Then Return
            Await SendDelAsync(PublicVar.IdClinic, PublicVar.IdMed, CInt(X))
        Catch ex2 As Exception : End Try
    End Sub

    ''' <summary>
    ''' Has no Try, so connection or command errors reach the caller. Deleting an appointment that
    ''' is not on the server affects zero rows and raises nothing.
    ''' </summary>
    Public Async Function SendDelAsync(idcln As Integer, idMd As Integer, nRdv As Integer) As Task
        Dim src = "Server=rdv-sync.example;Port=3306;Database=YOUR_DATABASE;User ID=YOUR_USER;Password=YOUR_PASSWORD;default command timeout=999;SslMode=VerifyFull;"
        Dim sSQL As String = "DELETE FROM  RDV WHERE id_clinic=@id_clinic AND id_med=@id_med AND num_rdv=@num_rdv"
        Using mysqlcon As New MySqlConnection(src)
            Await mysqlcon.OpenAsync
            Using mysqlcom = New MySqlCommand(sSQL, mysqlcon)
                With mysqlcom
                    .CommandTimeout = 999
                    .Parameters.Add("@id_clinic", MySqlDbType.Int32).Value = idcln
                    .Parameters.Add("@id_med", MySqlDbType.Int32).Value = idMd
                    .Parameters.Add("@num_rdv", MySqlDbType.Int32).Value = nRdv
                    Await .ExecuteNonQueryAsync
                End With
            End Using
        End Using
    End Function


    ' ===================== SEND CASH =====================
    Public Async Function SendCash() As Task(Of Boolean)
        ' Only a failed access check returns False early; opening the local connection or running
        ' the query below is outside any Try, so those errors reach the caller instead of becoming
        ' False.
        If Trim(PublicVar.IdClinic.ToString) = "" Then Return False

        Try
            Dim ok As Boolean = Await CheckAccessAsync(CInt(PublicVar.IdClinic), CInt(PublicVar.IdClinic))
            If Not ok Then Return False
        Catch ex As Exception
            Return False
        End Try

        ' Modification pour récupérer les données des 7 derniers jours
        PublicVar.SSQL = "SELECT 
        Soins.dates,
        Soins.med,
        SUM(Soins.vers) As TtlVers, 
        COUNT(Soins.num) As TtlSoin, 
        (SELECT COUNT(Patient.code) 
         From Patient
         Where Patient.dateeng = Soins.dates) As NbPat
        From Soins
        WHERE Soins.dates >= DATEADD(day, -7, GETDATE()) AND Soins.del = 0
        GROUP BY Soins.dates, Soins.med"

        Dim success As Boolean = True
        Dim rowCount As Integer = 0

        Using myCon = New SqlClient.SqlConnection(PublicVar.DataSRC.ToString())
            Await myCon.OpenAsync()

            Using myCmd = New SqlClient.SqlCommand(PublicVar.SSQL, myCon)
                Using dr = Await myCmd.ExecuteReaderAsync()
                    Try
                        While Await dr.ReadAsync()
                            rowCount += 1
                            ' IsNumeric is False for DBNull, so a null sum or count is sent as 0.
                            Dim vers As Integer = If(IsNumeric(dr(2)), CInt(dr(2)), 0)
                            Dim soinCount As Integer = If(IsNumeric(dr(3)), CInt(dr(3)), 0)
                            Dim newPat As Integer = If(IsNumeric(dr(4)), CInt(dr(4)), 0)

                            ' ENVOYER AUTOMATIQUEMENT chaque jour
                            If Not Await SendCashAsync(CInt(PublicVar.IdClinic), CDate(dr(0)), dr(1).ToString(),
                                               vers, soinCount, newPat) Then
                                success = False
                                ' Continuer avec les autres jours même si un échoue
                            End If
                        End While
                    Catch ex As Exception
                        success = False
                    End Try
                End Using
            End Using
        End Using

        ' True also when the query returns no rows, since nothing was attempted.
        Return success
    End Function

    ' ===================== SEND CASH ASYNC =====================
    Public Async Function SendCashAsync(idClinic As Integer, dtDate As Date, med As String,
                                   vers As Integer, nbSoins As Integer, newPat As Integer) As Task(Of Boolean)
        Try
            ' Configuration SSL
            Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12

            ' A fresh client per call, separate from the shared Http, so no cookies from the login
            ' are sent; its own timeout is 30 seconds.
            Using client As New HttpClient()
                client.Timeout = TimeSpan.FromSeconds(30)
                client.DefaultRequestHeaders.Add("User-Agent", "CashApp/1.0")

                Dim url As String = "https://rdv-sync.example/cashapi/sync"

                ' The date is sent as yyyy-MM-dd, for example 2 March becomes "…-03-02", with the
                ' year taken from dtDate.
                Dim jsonData As String = JsonConvert.SerializeObject(New With {
                .id_clinic = idClinic,
                .dt_date = dtDate.ToString("yyyy-MM-dd"),
                .med = med,
                .vers = vers,
                .nb_soins = nbSoins,
                .new_pat = newPat
            })

                Dim content As New StringContent(jsonData, Encoding.UTF8, "application/json")
                Dim response As Net.Http.HttpResponseMessage = Await client.PostAsync(url, content)
                Dim responseString As String = Await response.Content.ReadAsStringAsync()

                ' Any 2xx status counts as success; the body is read but not checked. Every
                ' exception, including a timeout, is logged to Debug and returns False.
                If response.IsSuccessStatusCode Then
                    Return True
                Else
                    Return False
                End If
            End Using

        Catch ex As HttpRequestException
            Debug.WriteLine("Erreur HTTP: " & ex.Message)
            Return False
        Catch ex As TaskCanceledException
            Debug.WriteLine("Timeout: " & ex.Message)
            Return False
        Catch ex As Exception
            Debug.WriteLine("Erreur: " & ex.Message)
            Return False
        End Try
    End Function
    '===========================================
    Public Async Function UpSertAsync(id_Clinic As Integer, id_Med As Integer, Med As String, UT As Integer) As Task(Of Boolean)
        ' Upserts the doctor into the remote med table through the MySQLSRC2 connection string
        ' rather than the inline one used above. A Nothing Med makes Med.Trim throw, which the
        ' Catch turns into False. True means only that the command ran without error.
        Dim sql As String = "INSERT INTO med (id_clinic, id_med, med,ut) 
                              VALUES (@id_clinic, @id_med, @med,@ut) 
                              ON DUPLICATE KEY UPDATE 
                              id_clinic = VALUES(id_clinic), 
                              med = VALUES(med),
                              ut = VALUES(ut);"
        Try
            ' Connexion MySQL
            Using connMySQL As New MySqlConnection(PublicVar.MySQLSRC2)
                Await connMySQL.OpenAsync()
                Using cmd As New MySqlCommand(sql, connMySQL)
                    With cmd
                        .CommandTimeout = 999
                        .Parameters.Add("@id_clinic", MySqlDbType.Int32).Value = id_Clinic
                        .Parameters.Add("@id_med", MySqlDbType.Int32).Value = id_Med
                        .Parameters.Add("@med", MySqlDbType.VarChar).Value = Med.Trim
                        .Parameters.Add("@ut", MySqlDbType.VarChar).Value = UT
                        Await .ExecuteNonQueryAsync()
                    End With
                End Using
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function
    '===========================================
    Public Async Function ExistMedAsync(id_Med As Integer) As Task(Of Boolean)
        ' Although declared Async, this runs Open and ExecuteScalar synchronously on the caller's
        ' thread and returns an already completed task.
        Dim sql As String = "SELECT COUNT(*) FROM clinic WHERE id_med = @id_med"
        Dim count As Boolean
        Try
            Using conn As New MySqlConnection(PublicVar.MySQLSRC2)
                conn.Open()
                Using cmd As New MySqlCommand(sql, conn)
                    cmd.Parameters.AddWithValue("@id_med", id_Med)
                    count = Convert.ToInt32(cmd.ExecuteScalar()) > 0
                End Using
            End Using
        Catch
            ' Assigning 0 to a Boolean stores False, so any database error reads as "does not
            ' exist".
            count = 0
        End Try
        Return count
    End Function
    Public Async Function ExistClinicAsync(id_Clinic As Integer) As Task(Of Boolean)
        ' Same pattern as ExistMedAsync: synchronous, COUNT(*) > 0 means True, and errors give
        ' False.
        Dim sql As String = "SELECT COUNT(*) FROM clinic WHERE id_clinic = @id_clinic"
        Dim count As Boolean
        Try
            Using conn As New MySqlConnection(PublicVar.MySQLSRC2)
                conn.Open()
                Using cmd As New MySqlCommand(sql, conn)
                    cmd.Parameters.AddWithValue("@id_clinic", id_Clinic)
                    count = Convert.ToInt32(cmd.ExecuteScalar()) > 0
                End Using
            End Using
        Catch
            count = 0
        End Try
        Return count
    End Function

    ''' <summary>
    ''' Requests a token for the clinic, passing the secret in the query string, and returns the
    ''' rdv_link value. There is no Try: a non-2xx status throws HttpRequestException, and a missing
    ''' rdv_link property makes ToString throw NullReferenceException, both reaching the caller.
    ''' </summary>
    Public Async Function GenererLienRDV(id_clinic As Integer) As Task(Of String)
        Dim secret As String = "YOUR_API_SECRET"
        Dim url As String = $"https://g.rdv-sync.example/webrdv/api/generate_token.php?id_clinic={id_clinic}&secret={secret}"

        Using client As New HttpClient()
            Dim response As String = Await client.GetStringAsync(url)
            Dim data = JObject.Parse(response)
            Return data("rdv_link").ToString()
        End Using
    End Function
    ''' <summary>
    ''' Same flow as GenererLienRDV against the review endpoint, returning avis_link.
    ''' </summary>
    Public Async Function GenererLienAvis(id_clinic As Integer) As Task(Of String)
        Dim secret As String = "YOUR_API_SECRET"
        Dim url As String = $"https://g.rdv-sync.example/avis/api/generate_token.php?id_clinic={id_clinic}&secret={secret}"

        Using client As New HttpClient()
            Dim response As String = Await client.GetStringAsync(url)
            Dim data = JObject.Parse(response)
            Return data("avis_link").ToString()
        End Using
    End Function

    ''' <summary>
    ''' Calls the same token endpoint as GenererLienRDV, then downloads the image at qr_url with the
    ''' same client.
    ''' </summary>
    Public Async Function AfficherQRCode(id_clinic As Integer, picBox As PictureBox) As Task
        Dim secret As String = "YOUR_API_SECRET"
        Dim url As String = $"https://g.rdv-sync.example/webrdv/api/generate_token.php?id_clinic={id_clinic}&secret={secret}"

        Using client As New HttpClient()
            Dim response As String = Await client.GetStringAsync(url)
            Dim data = JObject.Parse(response)
            Dim qrUrl As String = data("qr_url").ToString()

            Dim qrBytes As Byte() = Await client.GetByteArrayAsync(qrUrl)
            Using ms As New System.IO.MemoryStream(qrBytes)
                Using img As Image = Image.FromStream(ms)
                    ' The image is copied into a new Bitmap because GDI+ keeps needing the source
                    ' stream of Image.FromStream; the copy lets both the stream and img be
                    ' disposed. The assignment runs on the caller's context, since these awaits do
                    ' not use ConfigureAwait(False).
                    picBox.Image = New Bitmap(img)
                End Using
            End Using
        End Using
    End Function

End Module
