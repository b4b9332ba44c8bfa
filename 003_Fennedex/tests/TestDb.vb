Imports System.Data.SqlClient
' Shared by the tests: the program pointed at the test database (the SQL Server stand-in that build.sh starts on a
' fresh G5 made from g5.sql; its connection string comes in FENNEDEX_SQL), and plain queries to read rows back.
Public Module TestDb
    Sub Init()
        Fennedex.PublicVar.DataSRC = Environment.GetEnvironmentVariable("FENNEDEX_SQL")
    End Sub

    ' ExecuteScalar of sql with the values as @p0, @p1, ...
    Function Q(sql As String, ParamArray p() As Object) As Object
        Init()
        Using c As New SqlConnection(Fennedex.PublicVar.DataSRC)
            c.Open()
            Using m As New SqlCommand(sql, c)
                For i = 0 To p.Length - 1
                    m.Parameters.AddWithValue("@p" & i, p(i))
                Next
                Return m.ExecuteScalar()
            End Using
        End Using
    End Function
End Module
