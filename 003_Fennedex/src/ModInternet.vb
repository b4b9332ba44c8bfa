' Pushes recent daily cash figures from the local SQL Server database to a shared MySQL database.
' It also offers two async checks: whether the internet is reachable, and what status the clinic
' has in MySQL. SendDataCash first loads the whole query result into memory and closes the SQL
' Server connection. It then replaces this clinic's rows in Cash inside one MySQL transaction.
' Connection strings, the clinic id and the SQL text all come from PublicVar, and SendDataCash
' overwrites PublicVar.SSQL.
Imports MySqlConnector
Imports System.Data.SqlClient
Imports System.Net.Http

Module ModInternet
    Sub SendDataCash()
        ' Per-doctor daily totals cover 70 days and skip doctors whose day sums to zero or less.
        ' The inner join with TotalPat covers only 7 days, so only days of the last week come out.
        ' Days with no new patients get 0 through the left join and ISNULL.
        PublicVar.SSQL = "WITH GlobalStats AS (
                        SELECT 
                            CAST(dates AS DATE) AS Jour,
                            med,
                            SUM(vers) AS total
                        FROM Soins
                        WHERE dates >= DATEADD(DAY, -70, CAST(GETDATE() AS DATE))
                          AND med IS NOT NULL
                        GROUP BY CAST(dates AS DATE), med
                        HAVING SUM(vers) > 0
                    ),
                    TotalPat AS (
                        SELECT 
                            CAST(dates AS DATE) AS Jour,
                            COUNT(DISTINCT codep) AS totalpat,
                            SUM(vers) AS global
                        FROM Soins
                        WHERE dates >= DATEADD(DAY, -7, CAST(GETDATE() AS DATE))
                        GROUP BY CAST(dates AS DATE)
                    ),
                    NewPat AS (
                        SELECT
                            CAST(dateeng AS DATE) AS Jour,
                            COUNT(DISTINCT code) AS newpat
                        FROM Patient
                        GROUP BY CAST(dateeng AS DATE)
                    )
                    SELECT 
                        g.Jour,
                        g.med,
                        g.total,
                        t.global,
                        t.totalpat,
                        ISNULL(n.NewPat, 0) AS NewPat
                    FROM GlobalStats g
                    JOIN TotalPat t ON g.Jour = t.Jour
                    LEFT JOIN NewPat n ON g.Jour = n.Jour
                    ORDER BY g.Jour, g.med"
        ' The result is loaded fully before MySQL is touched, so the SQL Server connection is
        ' already closed during the upload. Errors in this stage sit outside the Try and reach the
        ' caller.
        Dim MRows As New DataTable
        Using connection As New SqlConnection(PublicVar.DataSRC)
            connection.Open()
            Using command As New SqlCommand(PublicVar.SSQL, connection)
                Using reader = command.ExecuteReader()
                    MRows.Load(reader)
                End Using
            End Using
        End Using
        MsgBox("Start SQL")
        Try
            Using connection As New MySqlConnection(PublicVar.MySQLSRC)
                connection.Open()
                ' 1. Commencer (forcer) la transaction
                Using transaction = connection.BeginTransaction()
                    ' Deleting every Cash row for this clinic before the inserts makes each run a
                    ' full replacement, and an empty query result commits an empty set. Val reads
                    ' the leading number of IdClinic, so 12abc gives 12 and a non-numeric id gives
                    ' 0.
                    Dim deleteSql As String = "DELETE FROM Cash WHERE num_clinic=@clinic"
                    Using deleteCmd As New MySqlCommand(deleteSql, connection, transaction)
                        deleteCmd.Parameters.AddWithValue("@clinic", Val(PublicVar.IdClinic))
                        deleteCmd.ExecuteNonQuery()
                    End Using


                    ' 2. Préparer la requête INSERT dans la transaction
                    Using command As New MySqlCommand("", connection, transaction)
                        ' One command is prepared with typed parameters and reused, with only the
                        ' values changing per row, all inside the same transaction.
                        command.CommandText = "INSERT INTO Cash (date_cash,num_clinic, med, total_cash, global_cash,total_pat, total_newpat) VALUES (@date_cash,@clinic, @med, @total_cash, @global_cash, @total_pat, @total_newpat )"
                        command.Parameters.Add("@date_cash", MySqlDbType.Date)
                        command.Parameters.Add("@clinic", MySqlDbType.Int32)
                        command.Parameters.Add("@med", MySqlDbType.VarChar)
                        command.Parameters.Add("@total_cash", MySqlDbType.Decimal)
                        command.Parameters.Add("@global_cash", MySqlDbType.Decimal)
                        command.Parameters.Add("@total_pat", MySqlDbType.Int32)
                        command.Parameters.Add("@total_newpat", MySqlDbType.Int32)

                        For Each row As DataRow In MRows.Rows
                            command.Parameters("@date_cash").Value = row("Jour")
                            command.Parameters("@clinic").Value = Val(PublicVar.IdClinic)
                            command.Parameters("@med").Value = row("med")
                            command.Parameters("@total_cash").Value = row("total")
                            command.Parameters("@global_cash").Value = row("global")
                            command.Parameters("@total_pat").Value = row("totalpat")
                            ' DataRow lookup by name falls back to a case-insensitive match, so
                            ' newpat finds the NewPat column.
                            command.Parameters("@total_newpat").Value = row("newpat")
                            command.ExecuteNonQuery()
                        Next
                    End Using
                    ' The delete and inserts become visible only here. An exception before Commit leaves the
                    ' Using to dispose the transaction, which rolls them back.
                    transaction.Commit()
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), "MySQL Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    Public Async Function NetTest() As Task(Of Boolean)
        Try
            ' ResponseHeadersRead lets the call complete once headers arrive, without reading the
            ' page body, and IsSuccessStatusCode accepts any 2xx status.
            Using client As New HttpClient()
                ' Exceeding 3 seconds raises an exception, so a timeout returns False through the
                ' Catch, as DNS or connection failures do.
                client.Timeout = TimeSpan.FromSeconds(3)

                ' Faire une requête GET vers une ressource légère
                Using response As HttpResponseMessage = Await client.GetAsync("https://www.google.com", HttpCompletionOption.ResponseHeadersRead)

                    ' Retourne True si le statut est 200 OK
                    Return response.IsSuccessStatusCode
                End Using
            End Using
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns a status code rather than throwing. It gives 0 when the clinic row exists and is not
    ''' marked inactive, 1 when no row has this id, 2 when active is 0, and -1 after any error,
    ''' which is also shown to the user.
    ''' </summary>
    Public Async Function ClinicTest(CodeClinic As Integer) As Task(Of Integer)
        Try
            Using connection As New MySqlConnection(PublicVar.MySQLSRC)
                Await connection.OpenAsync()

                Dim query As String = "SELECT active, active_exp FROM clinic WHERE id_clinic = @id_clinic LIMIT 1"
                Using command As New MySqlCommand(query, connection)
                    command.Parameters.AddWithValue("@id_clinic", CodeClinic)

                    Using reader As MySqlDataReader = Await command.ExecuteReaderAsync()
                        If Not Await reader.ReadAsync() Then
                            ' Pas de ligne dans clinic pour cet ID
                            Return 1
                        End If

                        ' AndAlso stops before Convert.ToInt32 when active is NULL, so a NULL flag
                        ' counts as active and falls through to 0.
                        If Not IsDBNull(reader("active")) AndAlso Convert.ToInt32(reader("active")) = 0 Then
                            Return 2
                        End If

                        Return 0 ' Tout est bon
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Dim message = ex.ToString()
            ' The inner exception's full text is appended under its own heading, so both levels
            ' show in one dialog.
            If ex.InnerException IsNot Nothing Then
                message &= vbCrLf & vbCrLf & "---- INNER EXCEPTION ----" & vbCrLf & ex.InnerException.ToString()
            End If
            MessageBox.Show(message, "Erreur MySQL", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function
End Module
